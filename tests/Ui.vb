Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread with its message loop, as the running program does,
''' and answers its MsgBoxOni dialogs (frmMetro2) the way a user does: by pressing a button.
''' </summary>
Friend NotInheritable Class Ui

    Public Const RUTA_PRUEBAS As String = "Database=mivatia;Server=localhost;Uid=mivatia;Pwd=mivatia;persist security info=True;charset=utf8;SslMode=None;"

    ''' <summary>Texts of the messages shown, in order.</summary>
    Public Shared ReadOnly Mensajes As New List(Of String)
    ''' <summary>Button pressed on the next messages: "btnUno" (Aceptar / Si) or "btnDos" (No).</summary>
    Public Shared Boton As String = "btnUno"

    Private Shared _hilo As Thread
    Private Shared _marshal As Control
    Private Shared _datosCargados As Boolean = False

    Public Shared Sub Run(accion As Action)
        Iniciar()
        Dim fallo As Exception = Nothing
        _marshal.Invoke(New Action(Sub()
                                       Try
                                           accion()
                                       Catch ex As Exception
                                           fallo = ex
                                       End Try
                                   End Sub))
        If fallo IsNot Nothing Then Throw New Exception(fallo.ToString(), fallo)
    End Sub

    Public Shared Function Run(Of T)(funcion As Func(Of T)) As T
        Dim r As T
        Run(Sub() r = funcion())
        Return r
    End Function

    ''' <summary>Lets the UI thread process its pending messages (painting, timers) for a while.</summary>
    Public Shared Sub Esperar(ms As Integer)
        Dim fin = Date.Now.AddMilliseconds(ms)
        While Date.Now < fin
            Run(Sub() Application.DoEvents())
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Loads the schema's test rows into MariaDB (once) and points the program at them.</summary>
    Public Shared Sub BaseDatos()
        If Not _datosCargados Then
            Dim ruta = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(Ui).Assembly.CodeBase).LocalPath), "Data", "datos_prueba.sql")
            Dim p = Process.Start(New ProcessStartInfo("sh", "-c ""mysql < '" & ruta & "'""") With {.UseShellExecute = False})
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("mysql no pudo cargar " & ruta)
            _datosCargados = True
        End If
        Run(Sub()
                MivaTia.ModComandosSQL.RUTA = RUTA_PRUEBAS
                Ajustes.CadenaConexion = RUTA_PRUEBAS
            End Sub)
    End Sub

    ''' <summary>Runs a statement on the test database the way the loader does (mysql client).</summary>
    Public Shared Sub Sql(orden As String)
        Dim p = Process.Start(New ProcessStartInfo("mysql", "mivatia -e """ & orden & """") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub

    ''' <summary>Clicks a ribbon or menu item (a DotNetBar ButtonItem) as the user's click does.</summary>
    Public Shared Sub Clic(item As Object)
        item.GetType().GetMethod("DoClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(item, Nothing)
    End Sub

    ''' <summary>The program's default form instances (My.Forms) of the UI thread.</summary>
    Public Shared ReadOnly Property Formularios As Global.MivaTia.My.MyProject.MyForms
        Get
            Return Global.MivaTia.My.MyProject.Forms
        End Get
    End Property

    Public Shared ReadOnly Property Ajustes As Global.MivaTia.My.MySettings
        Get
            Return Global.MivaTia.My.MySettings.Default
        End Get
    End Property

    ''' <summary>Form1 shown (behind the licence check), with the station added through frmAddEstacion as
    ''' the user adds it when it is not in the station menu yet.</summary>
    Public Shared Function Principal(Optional estacion As String = "", Optional clave As String = "") As MivaTia.Form1
        BaseDatos()
        Return Run(Function()
                       Dim f = Formularios.Form1
                       If Not f.Visible Then f.Show()
                       If estacion <> "" AndAlso Not f.btnAddEstacion.SubItems.Cast(Of Object).Any(Function(i) i.Text = estacion) Then
                           AnadirEstacion(estacion, clave)
                       End If
                       Return f
                   End Function)
    End Function

    ''' <summary>Adds a station through frmAddEstacion (on the UI thread).</summary>
    Public Shared Sub AnadirEstacion(estacion As String, clave As String)
        Dim dlg As New MivaTia.frmAddEstacion
        dlg.Show()
        dlg.cmbEstaciones.Text = estacion
        dlg.txtClave.Text = clave
        dlg.btnAceptar.PerformClick()
        dlg.Close()
    End Sub

    ''' <summary>The user opens the node's branch in Form1's station tree and ticks (or unticks) it.</summary>
    Public Shared Sub Marcar(f As MivaTia.Form1, nombre As String, Optional valor As Boolean = True)
        Dim n = f.advEstaciones.FindNodeByName(nombre)
        Assert.True(n IsNot Nothing, nombre)
        Dim ramas As New List(Of DevComponents.AdvTree.Node)
        Dim p = n.Parent
        While p IsNot Nothing
            ramas.Insert(0, p)
            p = p.Parent
        End While
        For Each r In ramas
            r.Expand()
        Next
        n.Checked = valor
    End Sub

    ''' <summary>Clicks Update (or Recargar Todo) and waits for its worker thread to finish.</summary>
    Public Shared Sub Actualizar(f As MivaTia.Form1, Optional recargarTodo As Boolean = False)
        Mensajes.Clear()
        Run(Sub() CType(If(recargarTodo, f.btnRecargarTodo, f.btnActualizarNuevo), DevComponents.DotNetBar.ButtonX).PerformClick())
        Dim campo = GetType(MivaTia.Form1).GetField("mvarHiloActualizarEnEjecucion", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim fin = Date.Now.AddSeconds(60)
        Do
            Esperar(200)
        Loop While CBool(Run(Function() campo.GetValue(f))) And Date.Now < fin
        Esperar(300)
    End Sub

    Private Shared Sub Iniciar()
        If _hilo IsNot Nothing Then Return
        Dim listo As New ManualResetEvent(False)
        _hilo = New Thread(Sub()
                               _marshal = New Control()
                               _marshal.CreateControl()
                               Dim responder As New Windows.Forms.Timer With {.Interval = 50}
                               AddHandler responder.Tick, AddressOf Responder_Tick
                               responder.Start()
                               listo.Set()
                               Application.Run()
                           End Sub)
        _hilo.SetApartmentState(ApartmentState.STA)
        _hilo.IsBackground = True
        _hilo.Start()
        listo.WaitOne()
    End Sub

    Private Shared Sub Responder_Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Dim dialogo = TryCast(f, MivaTia.frmMetro2)
            If dialogo IsNot Nothing AndAlso dialogo.Visible Then
                Mensajes.Add(dialogo.lblCuerpo.Text)
                CType(dialogo.Controls.Find(Boton, True)(0), Object).PerformClick()
            ElseIf f.Visible AndAlso f.GetType().Name = "MessageBoxForm" Then
                'MsgBox de Visual Basic (Mono): su texto está en el campo msgbox_text
                Dim campo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Mensajes.Add(If(campo Is Nothing, f.Text, CStr(campo.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

End Class
