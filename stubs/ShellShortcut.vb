' STAND-IN for the outside ShellShortcut class, which wraps the Windows shell's shortcut COM object.
' There is no COM here: Save writes the shortcut's fields as text to the .lnk path instead.
Namespace Global.MSjogren.Samples.ShellLink.VB

    Public Class ShellShortcut
        Private LinkPath As String

        Public Description As String
        Public WorkingDirectory As String
        Public Path As String
        Public IconPath As String
        Public IconIndex As Integer
        Public WindowStyle As ProcessWindowStyle

        Public Sub New(ByVal LinkFile As String)
            LinkPath = LinkFile.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        End Sub

        ' WRITE THE SHORTCUT FILE, MAKING ITS FOLDER WHERE IT IS MISSING
        Public Sub Save()
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(LinkPath))
            System.IO.File.WriteAllText(LinkPath, "Path=" & Path & vbNewLine & "WorkingDirectory=" & WorkingDirectory & vbNewLine & _
                                        "Description=" & Description & vbNewLine & "IconPath=" & IconPath & vbNewLine & _
                                        "IconIndex=" & IconIndex & vbNewLine & "WindowStyle=" & WindowStyle.ToString & vbNewLine)
        End Sub
    End Class

End Namespace
