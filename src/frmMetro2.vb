Public Class frmMetro2
    ''' <summary>
    ''' Callers set these fields before the form loads, and Load copies them into the label, the
    ''' caption, the buttons and the icon.
    ''' </summary>
    Public mvarCuerpo As String = ""
    Public mvarTitulo As String = ""
    Public mvarIcono As MsgBoxStyle = MsgBoxStyle.Critical
    Public mvarBtn As MsgBoxStyle = MsgBoxStyle.OkCancel



    ''' <summary>
    ''' Stores Yes in mvarRespuestaMsgBoxOni, which is declared outside this class, before closing,
    ''' so the FormClosing check leaves it unchanged.
    ''' </summary>
    Private Sub btnUno_Click(sender As Object, e As EventArgs) Handles btnUno.Click
        mvarRespuestaMsgBoxOni = MsgBoxResult.Yes
        Me.Close()
    End Sub

    Private Sub btnDos_Click(sender As Object, e As EventArgs) Handles btnDos.Click
        mvarRespuestaMsgBoxOni = MsgBoxResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' A close that does not come from either button, such as the title-bar close, leaves the
    ''' answer as neither Yes nor No, so it is set to No. For example, a leftover Cancel becomes No.
    ''' </summary>
    Private Sub frmMetro2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If mvarRespuestaMsgBoxOni <> MsgBoxResult.Yes And mvarRespuestaMsgBoxOni <> MsgBoxResult.No Then
            mvarRespuestaMsgBoxOni = MsgBoxResult.No
        End If
    End Sub

    Private Sub frmMetro2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' ''Asigna caracteristicas
            lblCuerpo.Text = mvarCuerpo
            Me.Text = mvarTitulo
            ' OkCancel shows only btnUno, labelled "Aceptar", and clicking it still records Yes.
            If mvarBtn = MsgBoxStyle.OkCancel Then
                btnUno.Visible = True
                btnDos.Visible = False
                btnUno.Text = "Aceptar"
            ElseIf mvarBtn = MsgBoxStyle.YesNo Or mvarBtn = MsgBoxStyle.OkCancel Then
                btnUno.Visible = True
                btnDos.Visible = True
                btnUno.Text = "Si"
                btnDos.Text = "No"
            End If

            lblicono.Symbol = mvarIcono
            ' Each listed style picks a glyph code and a colour. Styles not listed keep the Symbol
            ' assigned on the line above.
            Select Case mvarIcono
                Case MsgBoxStyle.Critical
                    lblicono.Symbol = ChrW(&Hf057)
                    lblicono.SymbolColor = Color.FromArgb(255, 240, 58, 23)
                Case MsgBoxStyle.Exclamation
                    lblicono.Symbol = ChrW(&Hf071)
                    lblicono.SymbolColor = System.Drawing.Color.Orange
                Case MsgBoxStyle.Information
                    lblicono.Symbol = ChrW(&Hf05a)
                    lblicono.SymbolColor = Color.FromArgb(255, 0, 120, 215)
                Case MsgBoxStyle.Question
                    lblicono.Symbol = ChrW(&Hf059)
                    lblicono.SymbolColor = Color.Green
                Case MsgBoxStyle.OkCancel
                    lblicono.Symbol = ChrW(&Hf058)
                    lblicono.SymbolColor = Color.Green
            End Select

        Catch ex As Exception

        End Try
    End Sub

End Class
