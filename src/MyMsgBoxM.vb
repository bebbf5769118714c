' Shows the text in a frmMyMsgbox dialog with the given style and title, waits until it closes,
' then returns the MsgBoxResult the form stored.
Imports System.Text.Json
Imports System.Text.Json.Serialization

Public Module MyMsgBoxM
    Public Function MyMsgBox(txt As String, style As MsgBoxStyle,
                             Optional nadpis As String = "WinTagEnter") As MsgBoxResult

        Using msg As New frmMyMsgbox With {._text = txt, ._style = style, ._nadpis = nadpis}
            msg.ShowDialog()
            Return msg._return
        End Using

    End Function

End Module
