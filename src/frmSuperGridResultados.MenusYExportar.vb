' Context-menu and form-level handlers for a DevComponents SuperGrid results window: they create,
' delete and colour column group headers, colour, hide and show columns, adjust the window on
' resize, and export tableGlobal to a tab-separated text file. The menu handlers act on
' _HitColumn, _HitGroupHeader and _SelectedGroupHeaders, so those must point at the clicked
' element before a menu item fires. After recolouring, the colour handlers call ClearAll on the
' primary grid, which drops the current selection. The SizeChanged handler shares
' mvarActualizando, mvarEstaMaximizadoRealmente and mvarSizeNormal across calls to turn a maximize
' into a nearly full-screen normal window and back.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

Partial Public Class frmSuperGridResultados
   Inherits DevComponents.DotNetBar.Metro.MetroForm

   Delegate Sub Delegate_MostrarCalculando(ByVal Mostrar As Boolean)
   Delegate Sub Delegate_ProgressBar(ByVal ValueIn As Integer)

   'Tamaño del formulario en estado normal

#Region " Helper methods "

   ''' <summary>
   ''' Adds each header's display-index span to one SelectedElements and returns a range only when
   ''' the spans end up as a single range. Any other result gives Nothing, and so does an exception,
   ''' after a message is shown.
   ''' </summary>
   Private Function GetColumnRange(ByVal list As IEnumerable(Of ColumnGroupHeader)) As SelectedRange
      Try
         Dim sel As New SelectedElements
         For Each cgh As ColumnGroupHeader In list
            sel.AddRange(cgh.StartDisplayIndex, cgh.EndDisplayIndex)
         Next
         If sel.Ranges.Count = 1 Then Return sel.Ranges(0)
      Catch ex As Exception
         MsgBoxOni("Rango de selección de cabeceras inválido.", MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
      End Try

      Return Nothing
   End Function

   ''' <summary>
   ''' _HeaderCount is read and then incremented, so successive calls yield distinct names: with
   ''' _HeaderCount at 0 the first header is "New Header 0" and the next "New Header 1". Header text
   ''' copies the name, and wrapping is allowed within the 36-pixel minimum row height.
   ''' </summary>
   Private Function GetNewHeader(ByVal start As Integer, ByVal [end] As Integer) As ColumnGroupHeader
      Dim cgh As ColumnGroupHeader = New ColumnGroupHeader With {.Name = "New Header " & _HeaderCount}
      _HeaderCount += 1
      cgh.HeaderText = cgh.Name
      cgh.MinRowHeight = 36
      cgh.HeaderStyles.Default.AllowWrap = Tbool.True
      cgh.StartDisplayIndex = start
      cgh.EndDisplayIndex = [end]
      Return cgh
   End Function

   ''' <summary>
   ''' The owning collection is captured before Remove. The removed header's own child group headers
   ''' are then added to that same collection, so nested headers move up one level instead of being
   ''' discarded with their parent.
   ''' </summary>
   Private Sub DeleteHeader(ByVal cgh As ColumnGroupHeader)
      Dim myGroupHeaders As ColumnGroupHeaderCollection = cgh.Collection
      myGroupHeaders.Remove(cgh)

      For Each child As ColumnGroupHeader In cgh.GroupHeaders
         myGroupHeaders.Add(child)
      Next
   End Sub

#End Region
#Region " Single Header menu handlers "

   Private Sub CmiChangeSingleHeaderText(ByVal sender As System.Object, ByVal e As EventArgs) Handles InSingleChangeText.Click
   End Sub

   ''' <summary>
   ''' Wired to both the single and the multiple delete items, but it removes only _HitGroupHeader.
   ''' </summary>
   Private Sub CmiDeleteSingleHeader(ByVal sender As System.Object, ByVal e As EventArgs) Handles InSingleDeleteHeader.Click, InMultipleDeleteHeader.Click
      DeleteHeader(_HitGroupHeader)
   End Sub

   Private Sub CmiDeleteMultipleHeader(ByVal sender As System.Object, ByVal e As EventArgs) Handles InMultipleDeleteHeaders.Click
   End Sub

   Private Sub InSingleHeaderVisibilityPopupShowing(ByVal sender As System.Object, ByVal e As EventArgs) Handles InSingleHeaderVisibility.PopupShowing
   End Sub

   ''' <summary>
   ''' These three handlers set ShowColumnHeaders on the hit group header to NotSet, True or False
   ''' respectively.
   ''' </summary>
   Private Sub InSingleSetVisNotSetClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles InHeaderVisibilityNotSet.Click
      _HitGroupHeader.ShowColumnHeaders = Tbool.NotSet
   End Sub

   Private Sub InSingleSetVisTrueClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles InHeaderVisibilityTrue.Click
      _HitGroupHeader.ShowColumnHeaders = Tbool.True
   End Sub

   Private Sub InSingleSetVisFalseClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles InHeaderVisibilityFalse.Click
      _HitGroupHeader.ShowColumnHeaders = Tbool.False
   End Sub

   Private Sub CpColumnHeaderSelectedColorChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles cpColumnHeaderDropDown.SelectedColorChanged
      Dim cpdd As ColorPickerDropDown = TryCast(sender, ColorPickerDropDown)
      If cpdd Is Nothing Then Exit Sub

      ' White means "remove colour". ARGB values are compared rather than Color objects, because
      ' Color equality also compares names, so a picked white that is not the named Color.White
      ' would not match.
      If Color.White.ToArgb = cpdd.SelectedColor.ToArgb Then
         ' When the clicked column is part of the selection, every selected column is changed;
         ' otherwise only the clicked column is.
         If _HitColumn.IsSelected Then
            For Each col As GridColumn In Me.superGridControl1.PrimaryGrid.SelectedColumns
               ResetHeaderBackground(col)
            Next
         Else
            ResetHeaderBackground(_HitColumn)
         End If
      Else
         ' The header gradient runs from a very light tint of the picked colour to the picked
         ' colour itself.
         Dim clr As Color = ControlPaint.LightLight(cpdd.SelectedColor)
         If _HitColumn.IsSelected Then
            For Each col As GridColumn In Me.superGridControl1.PrimaryGrid.SelectedColumns
               SetHeaderBackground(col, clr, cpdd.SelectedColor)
            Next
         Else
            SetHeaderBackground(_HitColumn, clr, cpdd.SelectedColor)
         End If
      End If

      Me.superGridControl1.PrimaryGrid.ClearAll()
   End Sub

   Private Sub OcultarColumnas_Click(sender As Object, e As EventArgs) Handles OcultarColumnas.Click
      Try
         ' Columns are hidden only when the clicked column is selected; a click on an unselected
         ' column does nothing, and any exception is swallowed.
         If _HitColumn.IsSelected Then
            For Each col As GridColumn In Me.superGridControl1.PrimaryGrid.SelectedColumns
               col.Visible = False
            Next
         End If
      Catch ex As Exception

      End Try
   End Sub

   Private Sub MostrarColumnas_Click(sender As Object, e As EventArgs) Handles MostrarColumnas.Click
      Try
         Dim mGridColumnCollection As GridColumnCollection = Me.superGridControl1.PrimaryGrid.Columns
         ' Start begins at the last index and finish at 0, so the first selected column narrows
         ' both. Every column between the lowest and highest selected ColumnIndex is then made
         ' visible; for example, selected columns 2 and 6 with 3 to 5 hidden makes 2 through 6
         ' visible.
         Dim Columnastart As Integer = mGridColumnCollection.Count - 1
         Dim ColumnFinish As Integer = 0
         If _HitColumn.IsSelected Then
            For Each col As GridColumn In Me.superGridControl1.PrimaryGrid.SelectedColumns
               If col.ColumnIndex <= Columnastart Then Columnastart = col.ColumnIndex
               If col.ColumnIndex >= ColumnFinish Then ColumnFinish = col.ColumnIndex
            Next
            For i As Integer = Columnastart To ColumnFinish
               mGridColumnCollection(i).Visible = True
            Next
         End If
      Catch ex As Exception

      End Try
   End Sub

   ''' <summary>
   ''' The header gets a gradient from color1 to color2, mouse-over reverses it, and the column's
   ''' cells get a single lighter shade of color1.
   ''' </summary>
   Private Sub SetHeaderBackground(ByVal column As GridColumn, ByVal color1 As Color, ByVal color2 As Color)
      column.HeaderStyles.Default.Background = New Background(color1, color2)
      column.HeaderStyles.MouseOver.Background = New Background(color2, color1)
      column.CellStyles.Default.Background = New Background(ControlPaint.Light(color1))
   End Sub

   ''' <summary>
   ''' Setting the styles to Nothing removes the per-column backgrounds set by SetHeaderBackground.
   ''' </summary>
   Private Sub ResetHeaderBackground(ByVal column As GridColumn)
      column.HeaderStyles.Default.Background = Nothing
      column.HeaderStyles.MouseOver.Background = Nothing
      column.CellStyles.Default.Background = Nothing
   End Sub

#End Region
#Region " GroupHeader selection support "

   Private Sub CpHeaderSelectedColorChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles cpHeaderDropDown.SelectedColorChanged
      Dim cpdd As ColorPickerDropDown = TryCast(sender, ColorPickerDropDown)
      If cpdd Is Nothing Then Exit Sub

      Dim groupHeaders As List(Of ColumnGroupHeader) = Me._SelectedGroupHeaders
      ' With no selected group headers nothing is recoloured, but ClearAll below still runs.
      If groupHeaders.Count > 0 Then
         If Color.White.ToArgb = cpdd.SelectedColor.ToArgb Then
            For Each cgh As ColumnGroupHeader In groupHeaders
               ResetHeaderBackground(cgh)
            Next
         Else
            Dim clr As Color = ControlPaint.LightLight(cpdd.SelectedColor)
            For Each cgh As ColumnGroupHeader In groupHeaders
               SetHeaderBackground(cgh, clr, cpdd.SelectedColor)
            Next
         End If
      End If

      Me.superGridControl1.PrimaryGrid.ClearAll()
   End Sub

   ''' <summary>
   ''' Group headers span display positions, so ColumnAtDisplayIndex is used instead of ColumnIndex
   ''' and follows any column reordering. Callers already pass a LightLight tint as color1, so the
   ''' cells receive a second, even lighter tint.
   ''' </summary>
   Private Sub SetHeaderBackground(ByVal cgh As ColumnGroupHeader, ByVal color1 As Color, ByVal color2 As Color)
      Dim mGridColumnCollection As GridColumnCollection = Me.superGridControl1.PrimaryGrid.Columns
      cgh.HeaderStyles.Default.Background = New Background(color1, color2)
      cgh.HeaderStyles.MouseOver.Background = New Background(color2, color1)
      Dim LightLight As Color = ControlPaint.LightLight(color1)
      For i As Integer = cgh.StartDisplayIndex To cgh.EndDisplayIndex
         mGridColumnCollection.ColumnAtDisplayIndex(i).CellStyles.Default.Background = New Background(LightLight)
      Next
   End Sub

   ''' <summary>
   ''' Clears the header backgrounds and the cell backgrounds of every column within the header's
   ''' display-index span.
   ''' </summary>
   Private Sub ResetHeaderBackground(ByVal cgh As ColumnGroupHeader)
      Dim mGridColumnCollection As GridColumnCollection = Me.superGridControl1.PrimaryGrid.Columns
      cgh.HeaderStyles.Default.Background = Nothing
      cgh.HeaderStyles.MouseOver.Background = Nothing
      For i As Integer = cgh.StartDisplayIndex To cgh.EndDisplayIndex
         mGridColumnCollection.ColumnAtDisplayIndex(i).CellStyles.Default.Background = Nothing
      Next
   End Sub

#End Region

   Private Sub InSingleHeaderPopupClose(ByVal sender As System.Object, ByVal e As EventArgs) Handles InSingleHeader.PopupClose
      Me.superGridControl1.PrimaryGrid.ClearAll()
   End Sub

   Private Sub frmSuperGridResultados_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
      Try
         ' This handler itself changes Size and WindowState, which raise SizeChanged again. The
         ' flag makes those nested calls return at once, so the Normal branch cannot overwrite
         ' mvarSizeNormal with the enlarged size.
         If Me.mvarActualizando = True Then Exit Sub
         Me.mvarActualizando = True
         ' On the first maximize the restore size is saved and the form is grown by its offset
         ' minus 20 and moved to the origin, then set back to Normal. For example, 800x600 at
         ' (100,50) becomes 880x630 at (0,0).
         If (Me.WindowState = FormWindowState.Maximized) And Not Me.mvarEstaMaximizadoRealmente Then
            Me.mvarSizeNormal.X = Me.RestoreBounds.Width
            Me.mvarSizeNormal.Y = Me.RestoreBounds.Height
            Me.mvarEstaMaximizadoRealmente = True
            'Controlamos las medidas
            'Escondemos algo el form, de forma que parezca pre-maximizado
            Me.Size = New Point((Me.Size.Width + Me.Location.X - 20), (Me.Size.Height + Me.Location.Y - 20))
            Me.Location = New Point(0, 0)
            Me.WindowState = FormWindowState.Normal
         Else
            ' A second maximize while the flag is set restores the saved normal size instead.
            If (Me.WindowState = FormWindowState.Maximized) And Me.mvarEstaMaximizadoRealmente Then
               Me.WindowState = FormWindowState.Normal
               Me.Size = Me.mvarSizeNormal
               Me.mvarEstaMaximizadoRealmente = False
            Else
               If (Me.WindowState = FormWindowState.Normal) Then
                  'Guarda el tamaño del form al tamaño normal
                  Me.mvarSizeNormal.X = Me.Width
                  Me.mvarSizeNormal.Y = Me.Height
                  Me.mvarEstaMaximizadoRealmente = False
               End If
            End If
         End If
         ' The maximize and minimize boxes are hidden while the form is minimized.
         If (Me.WindowState = FormWindowState.Minimized) Then
            Me.MaximizeBox = False
            Me.MinimizeBox = False
         Else
            Me.MaximizeBox = True
            Me.MinimizeBox = True
         End If

         ' The progress bar width is dtiInicio.Left minus 250, clamped to 0..200. For example,
         ' Left 302 gives 52, Left 500 gives 200, and Left 230 gives 0. pbarArriba sits 2 pixels
         ' inside pbarAbajo and is 4 pixels shorter.
         pbarAbajo.Width = Math.Max(0, Math.Min(200, dtiInicio.Left - 250))
         pbarArriba.Left = pbarAbajo.Left + 2
         pbarArriba.Height = pbarAbajo.Height - 4
         pbarArriba.Top = pbarAbajo.Top + 2

         pbarAbajo.Refresh()
         pbarArriba.Refresh()
         Me.mvarActualizando = False
      Catch ex As Exception
         ' The flag is also cleared on error so later resizes are not blocked.
         Me.mvarActualizando = False
         MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
      End Try
   End Sub

   Private Sub frmSuperGridResultados_Resize(sender As Object, e As EventArgs) Handles Me.Resize
      Try
         ' CInt rounds half to even, so a width of 1001 gives 500. With width 1000, dtiInicio.Left
         ' is 302 and dtiFin.Left is 640.
         Dim MediaAncho As Integer = CInt(Me.Width / 2)
         dtiInicio.Left = MediaAncho - 198
         dtiFin.Left = MediaAncho - 190 + 330

         ' Wait cursors and the label are shown only around GetElementAt and the MetroShell
         ' refresh, then restored; the catch restores them too.
         Me.Cursor = Cursors.WaitCursor
         Form1.Cursor = Cursors.WaitCursor
         lblCalculando.Visible = True
         superGridControl1.Cursor = Cursors.WaitCursor
         Me.superGridControl1.GetElementAt(10, 15)
         ' Forzamos el funcionamiento de la barra que supuestamente no funciona nunca. 
         MetroShell1.Refresh()
         Me.Cursor = Cursors.Default
         Me.superGridControl1.Cursor = Cursors.Default
         Form1.Cursor = Cursors.Default
         lblCalculando.Visible = False
      Catch ex As Exception
         lblCalculando.Visible = False
         Me.Cursor = Cursors.Default
         Form1.Cursor = Cursors.Default
         superGridControl1.Cursor = Cursors.Default
      End Try
   End Sub

   Private Sub BtnExportarDatos_Click(sender As Object, e As EventArgs) Handles btnExportarDatos.Click
      Try
         Dim dlg As New SaveFileDialog()
         dlg.Filter = "csv files (*.csv)|*.csv"
         dlg.FilterIndex = 1
         dlg.RestoreDirectory = True
         If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If dlg.FileName <> "" Then
               Form1.Cursor = Cursors.WaitCursor
               Me.Cursor = Cursors.WaitCursor
               Me.Refresh()
               Me.Parent.Cursor = Cursors.WaitCursor
               Me.Parent.Refresh()
               Dim Cadena As String = ""
               ' The first line holds the start and end dates in general "G" format and the button
               ' text. Like every later line, each field is followed by a tab, so lines end with a
               ' trailing tab.
               Cadena = Format(dtiInicio.Value, "G") & vbTab & Format(dtiFin.Value, "G") & vbTab & btnEstaciones.Text & vbTab & vbNewLine

               For columna = 0 To tableGlobal.Columns.Count - 1
                  Cadena += tableGlobal.Columns(columna).ColumnName.ToString() & vbTab
               Next
               Cadena += vbNewLine
               Dim Fila As DataRow
               ' Encoding.UTF8 writes a byte order mark. The title line and the column names stay
               ' in Cadena and go out with the first data row, or alone when there are no rows.
               Using outfile As StreamWriter = New StreamWriter(dlg.FileName, False, UTF8Encoding.UTF8)
                  For nFila = 0 To tableGlobal.Rows.Count - 1
                     Fila = tableGlobal.Rows(nFila)
                     For columna = 0 To tableGlobal.Columns.Count - 1
                        ' Row values are appended to whatever Cadena already holds, which for the
                        ' first row includes the title and column-name lines.
                        Cadena = Cadena & Fila(columna) & vbTab
                     Next
                     If Cadena <> "" Then
                        outfile.WriteLine(Cadena)
                        Cadena = ""
                     End If
                  Next
                  If Cadena <> "" Then outfile.Write(Cadena)
                  outfile.Close()
               End Using
               MsgBoxOni("Fichero guardado.", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
               Me.Cursor = Cursors.Default
               Me.Parent.Cursor = Cursors.Default
               Me.Parent.Refresh()
               Form1.Cursor = Cursors.Default
            End If
         End If
      Catch ex As Exception
         Me.Cursor = Cursors.Default
         Me.Parent.Cursor = Cursors.Default
         Form1.Cursor = Cursors.Default
         MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
      End Try
   End Sub

   'Estructura para guardar la columna con toda la información que hay que restaurar al configurar las columnas.
   Private Structure ConfigSuperGrid
      ''' <summary>
      ''' The four arrays are parallel: index i of each describes the same column, identified by its
      ''' name in NombreCol.
      ''' </summary>
      Dim NombreCol() As String
      Dim Visible() As Boolean
      Dim ColorDefault() As DevComponents.DotNetBar.SuperGrid.Style.Background
      Dim ColorMouse() As DevComponents.DotNetBar.SuperGrid.Style.Background

      ''' <summary>
      ''' Inicializa el array de String con Columnas.
      ''' </summary>
      ''' <param name="Index">Indice a inicializar.</param>
      ''' <remarks></remarks>
      Public Sub Inicializar(ByVal Index As Integer)
         Try
            ' ReDim Preserve resizes all four arrays to upper bound Index, which is Index+1
            ' elements, and keeps existing entries; Index 0 leaves one slot.
            ReDim Preserve Me.NombreCol(Index)
            ReDim Preserve Me.Visible(Index)
            ReDim Preserve Me.ColorDefault(Index)
            ReDim Preserve Me.ColorMouse(Index)
         Catch ex As Exception
         End Try
      End Sub

      Public Function Columna(ByVal NombreColIn As String) As frmSuperGridResultados.ConfigSuperGrid
         Try
            ' Array.IndexOf finds the first exact, case-sensitive name match. On a match, that
            ' slot is copied into a new one-element structure; otherwise the name is "", Visible
            ' is False and both backgrounds are Nothing. If NombreCol was never initialized,
            ' IndexOf throws and the catch returns a default structure whose arrays are Nothing.
            Dim Index As Integer = Array.IndexOf(NombreCol, NombreColIn)
            Dim NewColumna As ConfigSuperGrid = Nothing
            NewColumna.Inicializar(0)
            If Index > -1 Then
               NewColumna.NombreCol(0) = NombreColIn
               NewColumna.Visible(0) = Me.Visible(Index)
               NewColumna.ColorDefault(0) = Me.ColorDefault(Index)
               NewColumna.ColorMouse(0) = Me.ColorMouse(Index)
            Else
               NewColumna.NombreCol(0) = ""
            End If
            Return NewColumna
         Catch ex As Exception
         End Try
         Return Nothing
      End Function

   End Structure

   ''' <summary>
   ''' "C" and "P" are standard .NET numeric formats. Percent multiplies by 100, so 0.25 shows as
   ''' 25% in the culture's percent layout, and "C" uses the current culture's currency symbol.
   ''' </summary>
   Public Class MyCurrencyEditControl
      Inherits GridDoubleInputEditControl

      Public Sub New()
         Me.DisplayFormat = "C"
      End Sub
   End Class

   Public Class MyPercentEditControl
      Inherits GridDoubleInputEditControl

      Public Sub New()
         Me.DisplayFormat = "P"
      End Sub
   End Class

End Class
