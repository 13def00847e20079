' Supplies the text of a new settings folder's files. Each property returns an XML declaration,
' CRLF and one empty root element.
Namespace My.Resources

    ''' <summary>Default contents of the settings files that CUtility seeds into a new settings folder.</summary>
    Friend Module Resources
        Friend ReadOnly Property Config As String
            Get
                ' For example, the result is the declaration line, CRLF, then <PathConfig /> with
                ' no attributes or children.
                Return "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<PathConfig />"
            End Get
        End Property

        Friend ReadOnly Property Settings As String
            Get
                Return "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<Settings />"
            End Get
        End Property

        Friend ReadOnly Property ConnectionLineProperty As String
            Get
                Return "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<ConnectionLineProperty />"
            End Get
        End Property
    End Module
End Namespace
