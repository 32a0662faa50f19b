''' <summary>
''' Checks an entered serial number against ModClv.mvarClavesBasicas; on a match it stores the
''' encrypted number through SaveSetting, sets mvarNumeroSerieCorrecto and closes the form.
''' </summary>
Public Class frmSerial

    Public mvarNumeroSerieCorrecto As Boolean = False

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Try
            Dim NumSerie As String = txtNumSerie.Text

            If ModClv.mvarClavesBasicas.IndexOf(NumSerie) > -1 Then
                Dim Clave As String = ModClv.AES_Encrypt(NumSerie, ModConstantes.CTE_LLAVE)
                mvarNumeroSerieCorrecto = True
                SaveSetting("TeruelExEc", "Reg", "key", Clave)
                Me.Close()
            Else
                ' A rejected number clears the flag and leaves the form open for another attempt.
                mvarNumeroSerieCorrecto = False
                MsgBox("El número de serie no es correcto.", MsgBoxStyle.OkOnly, Nothing)
            End If

        Catch ex As Exception
            ModMsgBox.MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

End Class
