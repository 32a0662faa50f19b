' Lets the user enter database connection parameters, test them and store a working connection
' string in the application settings. On load the saved string is read back and split on
' semicolons to prefill the fields; without one, the constant user and password are shown.
' Accepting or checking builds a MySQL-style string from the fields and passes it to
' ProbarConexionConBD. On success that string goes to the shared RUTA and to settings, with the
' constant credentials swapped for placeholders that LeerCadenaConexion_Settings swaps back. A
' failed accept, or a failed automatic check at startup, starts Timer1, which repeats the check
' each tick until it succeeds and then saves and closes; closing ends the whole application unless
' the saved settings string connects.
Option Explicit On
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Imports System.Data.Odbc
Public Class frmSetup

    Dim mvarComprobarConexionArranque As Boolean = False
    ''' <summary>
    ''' Set to True by a successful check and read by Timer1_Tick; it is never reset to False.
    ''' </summary>
    Dim mvarConexionEstablecidaConBBDD As Boolean = False


    Private Sub frmSetUp_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Dim Ruta As String = LeerCadenaConexion_Settings()

            cmbTiposBaseDatos.SelectedIndex = 0

            txtUsuario.Text = CTE_BBDD_USUARIO
            txtPass.Text = CTE_BBDD_PASS

            If Ruta <> "" Then
                ' The parts are taken by position, so the saved string must keep the order
                ' Database, Server, Uid, Pwd as built in ConexionBBDD_OK_AbrirFrmPrincipal; a
                ' string with fewer than four parts throws and is reported by the Catch.
                Dim mvarDatosRuta() As String = Split(Ruta, ";")

                txtBD.Text = mvarDatosRuta(0).Replace("Database=", "")
                txtServidor.Text = mvarDatosRuta(1).Replace("Server=", "")
                txtUsuario.Text = mvarDatosRuta(2).Replace("Uid=", "")
                txtPass.Text = mvarDatosRuta(3).Replace("Pwd=", "")

            End If

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try

    End Sub



    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Try
            ' Or evaluates every test; any empty field stops here before a connection is tried.
            If txtServidor.Text = "" Or txtBD.Text = "" Or txtUsuario.Text = "" Or txtPass.Text = "" Then

                MsgBoxOni("Ningún parámetro puede estar vacío.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                Exit Sub
            End If


            If ProbarConexionConBD("Database=" & txtBD.Text & ";Server=" & txtServidor.Text & ";Uid=" & txtUsuario.Text & ";Pwd=" & txtPass.Text & ";persist security info=True;charset=utf8;SslMode=Preferred;") = True Then

                ' Must run before Me.Close, because the Closing handler tests the saved settings
                ' string and ends the application if it does not connect.
                ConexionBBDD_OK_AbrirFrmPrincipal()

                MsgBoxOni("Conexión establecida. ", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "")
                Me.Close()
            Else

                MsgBoxOni("Sin acceso a la base de datos. Revise los parámetros de conexión. " & vbCrLf & "No se ha podido establecer conexión.", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                ActivarTimer()
            End If



        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
        End Try


    End Sub


    Private Sub ConexionBBDD_OK_AbrirFrmPrincipal()
        Try

            Dim mvarRuta As String = "Database=" & txtBD.Text & ";Server=" & txtServidor.Text & ";Uid=" & txtUsuario.Text & ";Pwd=" & txtPass.Text & ";persist security info=True;charset=utf8;SslMode=Preferred;"

            RUTA = mvarRuta

            ' Example: a string containing Uid= followed by CTE_BBDD_USUARIO and Pwd= followed by
            ' CTE_BBDD_PASS is stored as Uid=USER_BBDD;Pwd=PASS_BBDD, while other credentials are
            ' stored as typed.
            My.Settings.CadenaConexion = mvarRuta.Replace(CTE_BBDD_PASS, "PASS_BBDD").Replace(CTE_BBDD_USUARIO, "USER_BBDD")
            My.Settings.Save()


            Form1.mvarConexionEstablecidaConBBDD_DesdeFrmPrincipal_OK = True

        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Mostrar_Ready(Me, True)
            Cursor = Cursors.Default

        End Try
    End Sub


#Region "Parámetros de conexión"

    Private Sub btnCheckBaseDatos_Click(sender As Object, e As EventArgs) Handles btnCheckBaseDatos.Click
        Try

            btnCheckBaseDatos.Enabled = False
            btnConexionOK.Visible = False
            Me.Refresh()

            ' Only index 0, MySQL, is tested; any other selection just reports no access.
            If cmbTiposBaseDatos.SelectedIndex = 0 Then
                'Si es MySql
                If ProbarConexionConBD("Database=" & txtBD.Text & ";Server=" & txtServidor.Text & ";Uid=" & txtUsuario.Text & ";Pwd=" & txtPass.Text & ";persist security info=True;charset=utf8;SslMode=Preferred;") Then
                    btnConexionOK.Visible = True
                    mvarConexionEstablecidaConBBDD = True

                Else
                    MsgBoxOni("Sin acceso a la base de datos", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
                End If

            Else
                MsgBoxOni("Sin acceso a la base de datos", MsgBoxStyle.Exclamation, MsgBoxStyle.OkCancel, "")
            End If

            btnCheckBaseDatos.Enabled = True

        Catch ex As Exception
            btnCheckBaseDatos.Enabled = True
        End Try


    End Sub


#End Region

    Sub ActivarTimer()
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Reuses the check handler, which sets mvarConexionEstablecidaConBBDD on success; each
        ' failed tick shows the no-access message again.
        btnCheckBaseDatos_Click(Nothing, Nothing)

        If mvarConexionEstablecidaConBBDD = True Then


            ConexionBBDD_OK_AbrirFrmPrincipal()
            Me.Close()


        End If
    End Sub

    Public Function Comprobar_Conexion_BBDD_Automaticamente() As Boolean
        Try
            Dim mvarRut As String = LeerCadenaConexion_Settings()

            ' An empty string means nothing usable was read; the form is shown without starting
            ' the timer, so the user must enter the parameters.
            If mvarRut = "" Then
                Me.Visible = True
                Me.WindowState = FormWindowState.Normal
                Return False
            End If


            ' A working saved string returns True without showing the form.
            If ProbarConexionConBD(mvarRut) = True Then

                Return True

            Else


                Me.Visible = True
                Me.WindowState = FormWindowState.Normal

                Me.ActivarTimer()
                Return False

            End If
        Catch ex As Exception
            MsgBoxOni(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkCancel, "")
            Return False
        End Try

    End Function

    Private Sub frmSetup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Tests the saved settings, not the fields, so a successful check that was never accepted
        ' still ends the application here.
        If Not ProbarConexionConBD(LeerCadenaConexion_Settings()) Then

            End

        End If


    End Sub



    Function LeerCadenaConexion_Settings() As String
        Try
            ' Reverses the placeholders written in ConexionBBDD_OK_AbrirFrmPrincipal; any
            ' exception returns an empty string, which callers treat as no saved connection.
            Return My.Settings.CadenaConexion.Replace("PASS_BBDD", CTE_BBDD_PASS).Replace("USER_BBDD", CTE_BBDD_USUARIO)

        Catch exception As System.Exception
            Return ""
        End Try
    End Function

End Class
