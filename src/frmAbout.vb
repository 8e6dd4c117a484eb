Partial Friend Class frmAbout

    Private Sub frm_Load(ByVal sender As System.Windows.Forms.Form, ByVal e As System.EventArgs) Handles Me.Load
        With My.Application.Info
            ' The label shows the assembly title, then a line break, then 版本 and the version.
            lbl.Text = .Title & vbCrLf & "版本 " & .Version.ToString
        End With
    End Sub

End Class
