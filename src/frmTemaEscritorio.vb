Imports DevComponents.DotNetBar.Metro
Imports DevComponents.DotNetBar.Metro.ColorTables
''' <summary>
''' Applies the chosen style and theme to Form1's StyleManager1 and stores them in My.Settings.
''' </summary>
Public Class frmTemaEscritorio

    Private Sub frmTemaEscritorio_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            '***************************************************************************************************************************
            'Temas
            'Primero carga un objeto del tipo MetroColorGeneratorParameters
            Dim gama_colores() As MetroColorGeneratorParameters = MetroColorGeneratorParameters.GetAllPredefinedThemes
            ' Clearing first drops the designer's placeholder items "1" to "4", so only the
            ' predefined theme names are listed.
            cmbColor.Items.Clear()
            For Each tema As MetroColorGeneratorParameters In gama_colores
                cmbColor.Items.Add(tema.ThemeName)
            Next

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try


    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click

        Try

            ' Index 1 is "Moderno". Any other index, including -1 when nothing is chosen, applies
            ' and saves Office2016Black.
            If cmbEstilo.SelectedIndex = 1 Then
                Form1.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
                My.Settings.setManagerStyle = DevComponents.DotNetBar.eStyle.Metro
                My.Settings.Save()
            Else
                Form1.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2016Black
                My.Settings.setManagerStyle = DevComponents.DotNetBar.eStyle.Office2016Black
                My.Settings.Save()
            End If

            '***************************************************************************************************************************
            'Temas
            'Luego para cada tema verifica ala gama de colores que corresponde a cada uno
            Dim gama_colores() As MetroColorGeneratorParameters = MetroColorGeneratorParameters.GetAllPredefinedThemes
            ' Themes are matched by the combo's text. If the text matches no theme name, the
            ' colour parameters and saved colour settings are left unchanged. Exit For keeps only
            ' the first match.
            For Each tema As MetroColorGeneratorParameters In gama_colores
                'Cuando encuentra el tema seleccionado en el combo
                If cmbColor.Text = tema.ThemeName Then
                    'asigna esa gama de colores al stylemanager
                    Form1.StyleManager1.MetroColorParameters = tema
                    'Guarda el tema en la configuracion del escritorio
                    My.Settings.setBaseColor = tema.BaseColor
                    My.Settings.setCanvasColor = tema.CanvasColor
                    My.Settings.setNameColor = tema.ThemeName
                    My.Settings.Save()
                    Exit For
                End If
            Next

            'Cargo los colores para el Treeview de estaciones con el nuevo tema
            Form1.Configurar_Estilos_TreeView_Estaciones()

            Call Generalizar_ForeColor(Me, Nothing)

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub

End Class
