Imports System.IO
Imports System.Reflection
Imports EditFunVul
Imports WELTEZO.Capra
Imports WELTEZO.HazardGrid
Imports Xunit

''' <summary>
''' Each test drives the editor through the project's default form instances and its shared state.
''' Dispose resets the forms so the next test starts with fresh windows.
''' </summary>
Public Class EditorTests
    Implements IDisposable

    ''' <summary>
    ''' A shared alias to My.Forms, so the tests and every helper reach the same default instances
    ''' of Principal, frmGuardar and frmUserID.
    ''' </summary>
    Private Shared Formas As EditFunVul.My.MyProject.MyForms = EditFunVul.My.MyProject.Forms

    ' Las ventanas se liberan al final de cada prueba (Nothing libera la instancia por omisión)
    Public Sub Dispose() Implements IDisposable.Dispose
        Formas.Principal = Nothing : Formas.frmGuardar = Nothing : Formas.frmUserID = Nothing
    End Sub

#Region "Ayudas"
    Private Shared Function DirPrueba() As String
        ' Each call makes a new GUID-named folder under the temp path, so tests never see each
        ' other's files. The folders are not removed.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "EditFunVulTest", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        Return Dir
    End Function

    ' Una curva hecha en el código, con o sin archivo
    Private Shared Function Curva(ByVal Desc As String, ByVal Arch As String, Optional ByVal Escribir As Boolean = True) As ItemFunVul
        ' These fixed metadata values are exactly what MetadatosDeLaCurvaAbiertaConSusTitulos
        ' reads back: creator "Autor " & Desc, the date, Aceleracion, gal, Analitico and Empirico.
        Dim F As New VulnerabilityItem With {.Description = Desc, .HazardType = TipoAmenaza.sismo, .FileName = Arch}
        F.MetaData.Creator = "Autor " & Desc
        F.MetaData.CreationDate = New DateTime(2011, 5, 4)
        F.MetaData.IntensityType = TipoIntensidad.Aceleracion
        F.MetaData.IntensityUnits = TipoUnidad.gal
        F.MetaData.PhysicalParameters.Method = TipoMetodoVul.Analitico
        F.MetaData.HumanParameters.Method = TipoMetodoVul.Empirico
        ' With Escribir False, FileName names a file that is never written. This is how the tests
        ' build a curve without a file.
        If Escribir Then F.ExportToXml(Arch)
        Return New ItemFunVul With {.Funcion = F}
    End Function

    ' Deja el editor con estas curvas, la ventana principal a la vista y el menú de guardar abierto
    Private Shared Function MenuGuardar(ByVal ParamArray Curvas() As ItemFunVul) As frmGuardar
        ' Sets the editor's shared state that these unqualified names refer to. CurvaEdit points
        ' at the last curve, or -1 when no curves are passed, and SinCurvaSeleccionadaNoSeExporta
        ' depends on that -1.
        FunVuls = Curvas : CurvaEdit = Curvas.Length - 1 : Archivo = "" : NoDeactive = False
        Formas.Principal.Show()
        ' Clicking the toolbar button is what opens frmGuardar. DoEvents lets the form show before
        ' it is returned.
        Formas.Principal.tsbGuardar.PerformClick()
        Application.DoEvents()
        Return Formas.frmGuardar
    End Function

    ' Lanza el evento (Click, KeyPress ...) del control como lo haría el usuario
    Private Shared Sub Evento(ByVal C As Control, ByVal Metodo As String, ByVal e As EventArgs)
        ' The protected On* methods of Control are invoked through reflection. e must match the
        ' method's argument type: EventArgs for OnClick, KeyPressEventArgs for OnKeyPress.
        GetType(Control).GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {e})
    End Sub

    ' Contesta, uno tras otro, los cuadros modales que abra el programa
    Private Shared Sub Contestar(ByVal ParamArray Pasos() As Action(Of Form))
        ' i counts answered dialogs. Ultimo holds the last dialog answered, so the timer waits for
        ' it to close before it looks for the next one.
        Dim i As Integer = 0, Ultimo As Form = Nothing
        ' A WinForms timer ticks through the message loop, and that loop keeps running inside
        ' ShowDialog. The steps therefore run while the click handler is blocked. Contestar must
        ' be called before Evento, which does not return until the dialogs close.
        Dim T As New Timer With {.Interval = 150}
        AddHandler T.Tick, Sub()
                               If Ultimo IsNot Nothing AndAlso Ultimo.Visible Then Return
                               ' Once every step has been used the timer stops. The number of
                               ' steps must match the dialogs the action opens.
                               If i >= Pasos.Length Then T.Stop() : Return
                               For Each F As Form In Application.OpenForms
                                   If F.Visible AndAlso F.Modal Then
                                       ' Each tick answers at most one form: the first visible
                                       ' modal form found in OpenForms.
                                       Ultimo = F : i += 1 : Pasos(i - 1)(F) : Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
    End Sub

    ' Escribe el nombre en el cuadro de guardar del menú (Tipo: número del filtro) y lo acepta
    Private Shared Function Nombrar(ByVal Ruta As String, Optional ByVal Tipo As Integer = 1) As Action(Of Form)
        Return Sub(F)
                   ' The dialog is always frmGuardar.sfdGuardar, whichever form F was found. Its
                   ' private controls are read by field name on FileDialog.
                   Dim Cuadro As SaveFileDialog = Formas.frmGuardar.sfdGuardar
                   Dim Campo = Function(N As String) GetType(FileDialog).GetField(N, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Cuadro)
                   ' Tipo is 1-based like a dialog filter index, so SelectedIndex is Tipo - 1. In
                   ' the export test, 1 gives XML and 2 gives text.
                   CType(Campo("fileTypeComboBox"), ComboBox).SelectedIndex = Tipo - 1
                   CType(Campo("fileNameComboBox"), ComboBox).Text = Ruta
                   CType(Campo("openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    Private Shared Function Responder(ByVal R As DialogResult) As Action(Of Form)
        ' Setting DialogResult on a modal form closes it, and that value becomes the result of
        ' ShowDialog.
        Return Sub(F) F.DialogResult = R
    End Function
#End Region

    'El programa arranca: presentación y luego la ventana principal
    <Fact>
    Public Sub ArrancaConPresentacionYVentanaPrincipal()
        Dim Presentacion As Boolean = False, Principal As Form = Nothing
        AddHandler Formas.frmWelcome.VisibleChanged, Sub() Presentacion = True
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If TypeOf F Is EditFunVul.Principal AndAlso F.Visible Then
                                       ' Closing the main window ends App.Run, which would
                                       ' otherwise block the test. The timer polls every 300 ms
                                       ' until the window appears.
                                       T.Stop() : Principal = F : F.Close() : Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Dim App As New EditFunVul.My.MyApplication
        ' Runs the application's full startup on this thread with no command-line arguments.
        App.Run(New String() {})
        Assert.True(Presentacion)
        Assert.NotNull(Principal)
    End Sub

    'Guardar la biblioteca: la curva sin archivo se guarda con otro nombre junto a la biblioteca
    <Fact>
    Public Sub GuardaLaBibliotecaYSeVuelveALeer()
        Dim Dir As String = DirPrueba(), Bib As String = Path.Combine(Dir, "Lib.dat")
        Dim Menu As frmGuardar = MenuGuardar(Curva("a", Path.Combine(Dir, "A.fvu")),
                                             Curva("nueva", Path.Combine(Dir, "falta", "Nueva.fvu"), False))
        ' The expected dialogs, in order: the library save box, then the question about the curve
        ' without a file, answered Yes.
        Contestar(Nombrar(Bib), Responder(DialogResult.Yes))
        Evento(Menu.lbBiblioDisco, "OnClick", EventArgs.Empty)

        Assert.Equal(Bib, Archivo)
        Assert.Equal(Path.Combine(Dir, "Nueva1.fvu"), FunVuls(1).Funcion.FileName.Replace("\", "/"))
        Assert.Equal(Global.EditFunVul.My.Resources.MultIdioma.String133 & Bib, Formas.Principal.tsslMensaje.Text)
        Assert.True(Formas.Principal.pbCubreProg.Visible)
        Dim Leida As New VulnerabilidadCAPRA
        Leida.Lee(Bib)
        ' The library holds both curves, each looked up by its file name without extension.
        Assert.Equal(2, Leida.NumTipos)
        Assert.Equal("a", Leida.GetElemento("A").Description)
        Assert.Equal("nueva", Leida.GetElemento("Nueva1").Description)
    End Sub

    ' Cancelar la pregunta de la curva sin archivo no escribe la biblioteca
    <Fact>
    Public Sub CancelarLaCurvaSinArchivoNoGuardaLaBiblioteca()
        Dim Dir As String = DirPrueba(), Bib As String = Path.Combine(Dir, "Lib.dat")
        Dim Menu As frmGuardar = MenuGuardar(Curva("nueva", Path.Combine(Dir, "Nueva.fvu"), False))
        Contestar(Nombrar(Bib), Responder(DialogResult.Cancel))
        Evento(Menu.lbBiblioDisco, "OnClick", EventArgs.Empty)

        Assert.False(File.Exists(Bib))
        ' After Cancel, Archivo keeps the empty value MenuGuardar set. The progress bar is back to
        ' 0.
        Assert.Equal("", Archivo)
        Assert.Equal(Global.EditFunVul.My.Resources.MultIdioma.String57, Formas.Principal.tsslMensaje.Text)
        Assert.Equal(0, Formas.Principal.tspbProgreso.Value)
        Assert.True(Formas.Principal.pbCubreProg.Visible)
    End Sub

    ' "No": se pregunta dónde guardar la curva sin archivo
    <Fact>
    Public Sub CurvaSinArchivoSeGuardaDondeDiceElUsuario()
        Dim Dir As String = DirPrueba(), Bib As String = Path.Combine(Dir, "Lib.dat")
        Dim Otra As String = Path.Combine(Dir, "Elegida.fvu")
        Dim Menu As frmGuardar = MenuGuardar(Curva("nueva", "", False))
        ' There are three dialogs: the library name, a No to the question, then a second save box
        ' for the curve's own file.
        Contestar(Nombrar(Bib), Responder(DialogResult.No), Nombrar(Otra))
        Evento(Menu.lbBiblioDisco, "OnClick", EventArgs.Empty)

        Assert.Equal("nueva", VulnerabilityItem.LeeFVU(Otra).Description)
        Dim Leida As New VulnerabilidadCAPRA
        Leida.Lee(Bib)
        ' The library lists the curve under the name of the file the user chose.
        Assert.Equal("nueva", Leida.GetElemento("Elegida").Description)
    End Sub

    'Exportar la curva actual como XML y como texto
    <Fact>
    Public Sub ExportaLaCurvaActualComoXmlYComoTexto()
        Dim Dir As String = DirPrueba()
        Dim Xml As String = Path.Combine(Dir, "X.fvu"), Txt As String = Path.Combine(Dir, "T.txt")
        Dim Menu As frmGuardar = MenuGuardar(Curva("exportada", Path.Combine(Dir, "C.fvu")))
        ' Filter 1 writes XML, and filter 2 in the second export writes text.
        Contestar(Nombrar(Xml, 1))
        Evento(Menu.lbFunDisco, "OnClick", EventArgs.Empty)
        Assert.Equal("exportada", VulnerabilityItem.LeeFVU(Xml).Description)
        ' Exporting points the curve's FileName at the exported file.
        Assert.Equal(Xml, FunVuls(0).Funcion.FileName)

        ' The menu is reopened with the same curve object, which still holds the XML path from the
        ' first export.
        Menu = MenuGuardar(FunVuls(0))
        Contestar(Nombrar(Txt, 2))
        Evento(Menu.lbFunDisco, "OnClick", EventArgs.Empty)
        ' The first line of the text export is the description.
        Assert.Equal("exportada", File.ReadAllLines(Txt)(0))
        Assert.Equal(Txt, FunVuls(0).Funcion.FileName)
        Assert.Equal(Global.EditFunVul.My.Resources.MultIdioma.String138, Formas.Principal.tsslMensaje.Text)
    End Sub

    <Fact>
    Public Sub SinCurvaSeleccionadaNoSeExporta()
        ' With no curves, CurvaEdit is -1. No dialog is expected, so no answers are queued.
        Dim Menu As frmGuardar = MenuGuardar()
        Evento(Menu.lbFunDisco, "OnClick", EventArgs.Empty)
        Assert.Equal(Global.EditFunVul.My.Resources.MultIdioma.String134, Formas.Principal.tsslMensaje.Text)
    End Sub

    ' La curva abierta y exportada se lista con el nombre del archivo exportado
    <Fact>
    Public Sub LaCurvaExportadaSeListaConSuNombreNuevo()
        Dim Dir As String = DirPrueba()
        ' Only the file on disk is wanted here, so the returned item is discarded.
        Curva("abierta", Path.Combine(Dir, "Abierta.fvu"))
        ' Emptying FunVuls makes the opened curve the only one in the list.
        FunVuls = {}
        Formas.Principal.AbrirCurvas({Path.Combine(Dir, "Abierta.fvu")})
        Dim Menu As frmGuardar = MenuGuardar(FunVuls)
        Contestar(Nombrar(Path.Combine(Dir, "Nueva.fvu")))
        Evento(Menu.lbFunDisco, "OnClick", EventArgs.Empty)
        ' After export, the list shows the new file name without extension.
        Assert.Equal({"Nueva"}, Formas.Principal.lbCurvas.Items.Cast(Of String).ToArray)
    End Sub

    'Un archivo que no es función de vulnerabilidad no se lista y el mensaje está en español
    <Fact>
    Public Sub ArchivoQueNoEsFuncionSeAvisaEnEspanol()
        Dim Arch As String = Path.Combine(DirPrueba(), "texto.fvu")
        File.WriteAllText(Arch, "no es XML")
        FunVuls = {}
        Formas.Principal.AbrirCurvas({Arch})
        Assert.Equal(0, Formas.Principal.lbCurvas.Items.Count)
        ' The message is the file name, a colon, then the reason in Spanish.
        Assert.Equal("texto.fvu: No es una función de vulnerabilidad: el archivo no es XML", Formas.Principal.tsslMensaje.Text)
    End Sub

    'La vista de metadatos de la curva abierta, con sus títulos
    <Fact>
    Public Sub MetadatosDeLaCurvaAbiertaConSusTitulos()
        Dim Arch As String = Path.Combine(DirPrueba(), "Meta.fvu")
        Curva("meta", Arch)
        ' Resetting CurvaEdit and the list makes the opened curve land at index 0.
        FunVuls = {} : CurvaEdit = -1
        Formas.Principal.lbCurvas.Items.Clear()
        Formas.Principal.AbrirCurvas({Arch})
        Assert.Equal(0, CurvaEdit)

        Dim Vista As Object = Formas.Principal.pgMetaDatos.SelectedObject
        Dim Valores As New Dictionary(Of String, String)
        ' Reads the grid's object the way the property grid does: only browsable properties, keyed
        ' by category and display name.
        For Each P As ComponentModel.PropertyDescriptor In ComponentModel.TypeDescriptor.GetProperties(Vista)
            If P.IsBrowsable Then Valores(P.Category & "/" & P.DisplayName) = P.GetValue(Vista).ToString()
        Next
        Assert.Equal("Meta", Valores("Función/Nombre"))
        Assert.Equal("Autor meta", Valores("Metadatos/Creador"))
        Assert.Equal(New DateTime(2011, 5, 4).ToString(), Valores("Metadatos/Fecha"))
        Assert.Equal("Aceleracion", Valores("Metadatos/Tipo de intensidad"))
        Assert.Equal("gal", Valores("Metadatos/Unidades"))
        Assert.Equal("Analitico", Valores("Vulnerabilidad física/Método"))
        Assert.Equal("Empirico", Valores("Vulnerabilidad humana/Método"))
        ' The description attribute is looked up by the property's own name, "Creador", not by its
        ' display name.
        Assert.Equal("Autor de la función", ComponentModel.TypeDescriptor.GetProperties(Vista)("Creador").Description)
    End Sub

    'El cuadro de usuario guarda usuario y clave al conectar y los borra con Escape
    <Fact>
    Public Sub UsuarioYClaveAlConectarYBorradosConEscape()
        Dim Cuadro As frmUserID = Formas.frmUserID
        ' NoDeactive is held True while the dialog is used and cleared at the end, matching the
        ' False that MenuGuardar sets.
        NoDeactive = True
        Cuadro.Show()
        Cuadro.tbUser.Text = "ana" : Cuadro.tbPass.Text = "secreta"
        Cuadro.btConectar.PerformClick()
        ' Connecting copies both text boxes into the shared UserUser and PassUser, then hides the
        ' dialog.
        Assert.Equal("ana", UserUser)
        Assert.Equal("secreta", PassUser)
        Assert.False(Cuadro.Visible)

        Cuadro.Show()
        Evento(Cuadro.tbPass, "OnKeyPress", New KeyPressEventArgs(Chr(27)))
        Assert.Equal("", UserUser)
        Assert.Equal("", PassUser)
        Assert.False(Cuadro.Visible)
        NoDeactive = False
    End Sub

End Class
