Public Class frmEnterKey

    ''' <summary>
    ''' Checks the key as frmCalc_Load does: a 13-character key split around " - ". An accepted
    ''' key is stored with the email and the product is marked activated.
    ''' </summary>
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        Dim sKey As String = txtProductKey.Text
        Dim iSplit As Integer = InStr(sKey, " - ")
        If sKey.Length = 13 AndAlso iSplit > 1 AndAlso iSplit < 7 AndAlso _
            BoardGameActivation.CheckKey("DivX Pace Calculator", txtEmail.Text, _
                sKey.Substring(0, iSplit - 1), sKey.Substring(iSplit, 7)) = 0 Then
            CalcSettings.Instance.Email = txtEmail.Text
            CalcSettings.Instance.ProductKey = sKey
            CalcSettings.Instance.Save()
            BoardGameActivation.ActivateProduct = True
            Me.Close()
        Else
            MsgBox("The product key is not valid for this email.", MsgBoxStyle.Exclamation, "ACTIVATION")
        End If
    End Sub

End Class
