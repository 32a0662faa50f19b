''' <summary>
''' Handles closing and resizing of an MDI child viewer window. When closing, it finds the open
''' frmImagenes child whose mvarIndEst equals this form's Tag and removes this window's title from
''' that form's window list and menu. When resized, it replaces a maximize with a Normal-state
''' window at the origin, and a second maximize restores the remembered size. Those nested size and
''' state changes re-raise SizeChanged, so mvarActualizando makes the reentrant calls return at
''' once.
''' </summary>
Public Class frmVisor
    Public mvarEstaMaximizadoRealmente As Boolean = False
    ''' <summary>
    ''' Reentrancy guard, needed because setting Size or WindowState inside SizeChanged raises
    ''' SizeChanged again.
    ''' </summary>
    Public mvarActualizando As Boolean = False
    ''' <summary>
    ''' Holds a width and height, not a position, despite the Point type.
    ''' </summary>
    Public mvarSizeNormal As New Point(840, 520)
    Public mvarPosNormal As New Point(10, 10)
    Private Sub frmVisor_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            For Each itm In Form1.MdiChildren
                If itm.Text = frmImagenes.Text Then


                    With CType(itm, frmImagenes)
                        ' Only the frmImagenes instance that owns this viewer is cleaned up, then
                        ' the search stops.
                        If Me.Tag = .mvarIndEst Then
                            .lstVentanas.Remove(Me.Text)
                            .btnVentanasActivas.SubItems.Remove(Me.Text)
                            Exit For
                        End If
                    End With
                End If
            Next
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub
    Private Sub frmVisor_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Try
            If mvarActualizando = True Then Exit Sub
            mvarActualizando = True
            If Me.WindowState = FormWindowState.Maximized And Not mvarEstaMaximizadoRealmente Then
                'guarda estado normal y lo maximiza realmente
                mvarSizeNormal.X = Me.RestoreBounds.Width
                mvarSizeNormal.Y = Me.RestoreBounds.Height
                mvarEstaMaximizadoRealmente = True
                ' Widens the window by its offset minus 20 before moving it to the origin; for
                ' example, width 800 at X 30 becomes 810.
                Me.Size = New Point(Me.Size.Width + Me.Location.X - 20, Me.Size.Height + Me.Location.Y - 20)
                Me.Location = New Point(0, 0)
                Me.WindowState = FormWindowState.Normal
            ElseIf Me.WindowState = FormWindowState.Maximized And mvarEstaMaximizadoRealmente Then
                Me.WindowState = FormWindowState.Normal
                Me.Size = mvarSizeNormal
                mvarEstaMaximizadoRealmente = False
            ElseIf Me.WindowState = FormWindowState.Normal Then
                mvarSizeNormal.X = Me.Width
                mvarSizeNormal.Y = Me.Height
                mvarEstaMaximizadoRealmente = False
            End If
            If Me.WindowState = FormWindowState.Minimized Then
                Me.MaximizeBox = False
                Me.MinimizeBox = False
            Else
                Me.MaximizeBox = True
                Me.MinimizeBox = True
            End If

            mvarActualizando = False
        Catch ex As Exception
            ' Cleared here as well, or every later resize would be ignored after an error.
            mvarActualizando = False
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try
    End Sub

End Class
