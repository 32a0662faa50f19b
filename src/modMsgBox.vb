' Shows a message in the application's own dialog form instead of the standard message box. The
' form is sized to fit the text, and the function returns whatever the module-level result
' variable holds once the dialog closes.
Imports Microsoft.VisualBasic.MsgBoxStyle
Imports Microsoft.VisualBasic.MsgBoxResult
Imports System.Windows.Forms
Module ModMsgBox
    Public mvarRespuestaMsgBoxOni As MsgBoxResult = MsgBoxResult.No

    Public Function MsgBoxOni(Cuerpo As String, Icono As MsgBoxStyle, Optional Btn As MsgBoxStyle = MsgBoxStyle.OkCancel, Optional Titulo As String = "") As MsgBoxResult
        Try
            Dim Formulario As New frmMetro2
            Formulario.mvarCuerpo = Cuerpo
            Formulario.mvarIcono = Icono
            Formulario.mvarBtn = Btn
            Formulario.mvarTitulo = Titulo

            Formulario.TopLevel = True

            ' Very long texts are cut down to their first 100 characters, a marker and the end of
            ' the text.
            If Cuerpo.Length >= 43679 Then
                Dim Inicio As String = Mid(Cuerpo, 1, 100)
                Dim Final As String = Mid(Cuerpo, Cuerpo.Length - 100, Cuerpo.Length)
                Cuerpo = Inicio & " [...] " & Final

                Formulario.mvarCuerpo = Cuerpo
            End If

            Dim sz = TextRenderer.MeasureText(Cuerpo, Formulario.lblCuerpo.Font)
            Dim w As Integer = sz.Width
            Dim h As Integer = sz.Height
            Dim Divisor As Integer = 0
            ' Wide text is folded: each pass halves the width and doubles the height while the
            ' width-to-height ratio stays above 1.3. For example, w=2000,h=20 becomes 1000x40,
            ' then 500x80, then 250x160, ending with Divisor 3 and width 335.
            If w > 900 Then
                Do While w / 2 / (h * 2) > 1.3
                    w = CInt(w / 2)
                    h = CInt(h * 2)
                    Divisor += 1
                Loop

                Formulario.Width = w + 85
                Formulario.Height = Formulario.lblCuerpo.Height * Divisor + 100
            Else
                Formulario.Width = CInt(sz.Width / 3) + 85
            End If

            ' Reset before showing so that a dialog which leaves the variable untouched yields No.
            mvarRespuestaMsgBoxOni = MsgBoxResult.No
            Formulario.ShowDialog()
            Formulario.Dispose()

            Return mvarRespuestaMsgBoxOni

        Catch ex As Exception
            ' Any failure returns 0 instead of a button result.
            Return 0
        End Try
    End Function

End Module
