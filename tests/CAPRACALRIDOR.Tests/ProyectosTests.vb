Imports System.IO
Imports CAPRACALRIDOR
Imports CAPRACALRIDOR.ModPrincipal
Imports Xunit

''' <summary> Proyectos e impresión: abrir un proyecto tras otro, configurar la página </summary>
Public Class ProyectosTests
    Implements IDisposable, IClassFixture(Of CierreVentana)

    ''' <summary>
    ''' xUnit creates a new instance for each test and calls Dispose after it. Cambios is cleared
    ''' before Close so the next test starts from a closed project with no pending changes flagged,
    ''' even when the test left changes behind.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Proyecto IsNot Nothing AndAlso FrmPrin IsNot Nothing Then Proyecto.Cambios = False : Proyecto.Close()
    End Sub

    'Abrir un proyecto, luego otro y otra vez el mismo en la misma sesión: cada capa tiene sus objetos (antes los archivos de las capas cerradas seguían abiertos)
    <Fact>
    Public Sub ProyectoTrasOtroCargaTodasSusCapas()
        ' Ventana returns the shared main form reset to a closed project with an empty map. State
        ' from earlier tests does not carry into this one.
        Dim F As frmPrincipal = VentanaPrincipalTests.Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({VentanaPrincipalTests.Capa(Dir, "expo")})
        Dim P1 As String = Path.Combine(Dir, "p1.cpv"), P1b As String = Path.Combine(Dir, "p1b.cpv")
        ' P1 holds only the two-point "expo" layer. P1b, saved after the polygon layer is added,
        ' holds both layers.
        Assert.True(Proyecto.Save(P1))
        EscribePoligonos(Path.Combine(Dir, "muni"), {New RectangleF(1, 1, 3, 3)})
        F.LoadFiles({Path.Combine(Dir, "muni.shp")})
        Assert.True(Proyecto.Save(P1b))
        Dim Textos As New List(Of String)
        ' Responder records and clicks through any modal dialog from outside the application
        ' assembly. An empty Textos at the end means none of the three opens asked anything.
        Dim T As Timer = VentanaPrincipalTests.Responder(Textos)
        Try
            F.AbrirPROYECTO(P1)
            ' These assertions treat Count as the highest index, not the number of items. Here 1
            ' stands for the two points of the single layer.
            Assert.Equal(1, SAIG.SAIGView.Capas(0).CapCirculos.Count)
            F.AbrirPROYECTO(P1b)
            F.AbrirPROYECTO(P1b) 'el mismo, sin cambios: no pregunta
        Finally
            ' The timer is stopped in Finally so it cannot keep clicking dialogs opened by later
            ' tests.
            T.Stop()
        End Try
        Assert.Empty(Textos)
        ' Capas.Count = 1 means layers 0 and 1 exist. That is two layers, not three, after
        ' reopening P1b twice.
        Assert.Equal(1, SAIG.SAIGView.Capas.Count)
        Assert.Equal(1, SAIG.SAIGView.Capas(0).CapCirculos.Count)
        Assert.Equal(0, SAIG.SAIGView.Capas(1).CapPoliLineas.Count)
        ' For the polygon layer, no polyline items are expected, but its shape must be attached.
        Assert.NotNull(SAIG.SAIGView.Capas(1).ShapeAsoc)
    End Sub

    'Configurar página en horizontal: el documento de la vista previa imprime una hoja horizontal y el mapa cabe en sus márgenes
    <Fact>
    Public Sub PaginaHorizontalLlegaALaVistaPrevia()
        If Not New Printing.PrinterSettings().IsValid Then Return 'sin impresora no hay página (VistaPreviaDibujaElMapaEnLaPagina)
        Dim F As frmPrincipal = VentanaPrincipalTests.Ventana()
        Dim Doc As Printing.PrintDocument = Nothing
        Dim Hoja As Size, Pagina, Margen As Rectangle
        ' ShowDialog blocks this method, but the modal loop keeps pumping messages. The timer
        ' therefore ticks while each dialog is open and drives it from inside.
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each V As Form In Application.OpenForms
                                   ' Only modal forms matter; the main form itself is skipped.
                                   If Not V.Modal Then Continue For
                                   If TypeOf V Is PrintPreviewDialog Then
                                       ' The preview dialog is closed before its document is read
                                       ' at the end, so the document is captured here.
                                       Doc = CType(V, PrintPreviewDialog).Document
                                       AddHandler Doc.PrintPage, Sub(o, e)
                                                                     Pagina = e.PageBounds : Margen = e.MarginBounds
                                                                 End Sub
                                       ' Printing through a PreviewPrintController renders the
                                       ' page to an image without a printer. The image size shows
                                       ' the real sheet orientation.
                                       Dim Previa As New Printing.PreviewPrintController
                                       Doc.PrintController = Previa
                                       Doc.Print()
                                       Hoja = Previa.GetPreviewPageInfo()(0).Image.Size
                                       V.Close()
                                   Else
                                       Todos(V).OfType(Of RadioButton).First(Function(R) R.Text.Replace("&", "") = "Landscape").Checked = True
                                       Todos(V).OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                   End If
                                   ' Only one modal form is handled per tick.
                                   Exit For
                               Next
                           End Sub
        T.Start()
        Try
            ' Page setup must run before the preview so the landscape choice is already in the
            ' document's settings.
            F.mnuConfImp.PerformClick()
            F.mnuImpVis.PerformClick()
        Finally
            T.Stop()
        End Try
        Assert.True(Doc.DefaultPageSettings.Landscape)
        Assert.True(Hoja.Width > Hoja.Height, Hoja.ToString)
        Assert.True(Pagina.Contains(Margen), Pagina.ToString & " " & Margen.ToString)
    End Sub

    'Exportar el proyecto a una carpeta no agrega la copia a la lista de proyectos recientes
    <Fact>
    Public Sub ExportarDejaLaListaDeRecientesComoEstaba()
        Dim F As frmPrincipal = VentanaPrincipalTests.Ventana()
        Dim Dir As String = Carpeta(), Destino As String = Path.Combine(Carpeta(), "copia")
        F.LoadFiles({VentanaPrincipalTests.Capa(Dir, "expo")})
        Assert.True(Proyecto.Save(Path.Combine(Dir, "p1.cpv")))
        ' Reads the five recent-project slots PROY1 to PROY5 from the registry. Missing slots read
        ' as an empty string, so the arrays compare position by position.
        Dim Recientes As Func(Of String()) = Function() Enumerable.Range(1, 5).Select(Function(I) GetSetting("CAPRASIG", "PROYECTOS", "PROY" & I, "")).ToArray
        Dim Antes() As String = Recientes()
        Directory.CreateDirectory(Destino)
        ' With SelectedPath preset, the folder dialog only needs its accept button pressed.
        F.fbdBuscaDirs.SelectedPath = Destino
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each V As Form In Application.OpenForms
                                   ' Any modal form is accepted, whether it is the folder browser
                                   ' or a later confirmation.
                                   If V.Modal Then V.AcceptButton.PerformClick() : Exit For
                               Next
                           End Sub
        T.Start()
        Try
            F.mnuEXPPro2Dir.PerformClick()
        Finally
            T.Stop()
        End Try
        Assert.True(File.Exists(Path.Combine(Destino, "p1.cpv")))
        Assert.Equal(Antes, Recientes())
    End Sub

    'El proyecto exportado (rutas de otra longitud) abre con todas sus capas y grillas
    <Fact>
    Public Sub ProyectoExportadoAbreConTodasSusCapas()
        Dim F As frmPrincipal = VentanaPrincipalTests.Ventana()
        Dim Dir As String = Carpeta(), Destino As String = Path.Combine(Carpeta(), "copia")
        ' Two layers and two grids are loaded. The grid list follows Grilla's layout: x range, y
        ' range and value range, then the cell values.
        F.LoadFiles({VentanaPrincipalTests.Capa(Dir, "a"), VentanaPrincipalTests.Capa(Dir, "b"),
                     EscribeGRD(Path.Combine(Dir, "a.grd"), 2, 2, {0, 10, 0, 10, 1, 4}, {1, 2, 3, 4}), EscribeGRD(Path.Combine(Dir, "b.grd"), 2, 2, {0, 10, 0, 10, 1, 4}, {1, 2, 3, 4})})
        Assert.True(Proyecto.Save(Path.Combine(Dir, "p1.cpv")))
        F.fbdBuscaDirs.SelectedPath = Destino
        Dim Textos As New List(Of String)
        ' "OK" is pressed on each dialog the export and the later open show.
        Dim T As Timer = VentanaPrincipalTests.Responder(Textos, "OK")
        Try
            F.mnuEXPPro2Dir.PerformClick()
            F.AbrirPROYECTO(Path.Combine(Destino, "p1.cpv"))
        Finally
            T.Stop()
        End Try
        ' With the highest-index convention, each Count of 1 means two layers and two grids
        ' survived the copy. The exported project stores paths of a different length.
        Assert.Equal(1, SAIG.SAIGView.Capas.Count)
        Assert.Equal(1, SAIG.SAIGView.Grillas.Count)
        Assert.Equal(1, SAIG.SAIGView.Capas(1).CapCirculos.Count)
    End Sub

    'Nuevo proyecto tras uno con capas y una grilla: el árbol de capas y la barra de amenaza quedan vacíos, como el mapa
    <Fact>
    Public Sub NuevoProyectoVaciaElArbolDeCapas()
        Dim F As frmPrincipal = VentanaPrincipalTests.Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({VentanaPrincipalTests.Capa(Dir, "a"), VentanaPrincipalTests.Capa(Dir, "b"), EscribeGRD(Path.Combine(Dir, "m1.grd"), 2, 2, {0, 10, 0, 10, 1, 4}, {1, 2, 3, 4})})
        ' The threat file combo is a plain ToolStrip list, so this is a real item count: one entry
        ' for the single grid.
        Assert.Equal(1, F.tscAMEFile.Items.Count)
        ' A layer node is selected first, so New must also clear a tree with a selection.
        F.ArbolCapas.SelectedNode = F.ArbolCapas.Nodes(0)
        ' Cambios is cleared so New goes straight to its own window.
        Proyecto.Cambios = False
        NuevoProyecto(F, Sub(N)
                             N.tbNomProy.Text = Path.Combine(Dir, "nuevo.cpv") : N.btOK.PerformClick()
                         End Sub)
        Assert.Equal(0, F.ArbolCapas.Nodes.Count)
        Assert.Equal(0, F.tscAMEFile.Items.Count)
    End Sub

    'Un proyecto con una grilla abierto con Abrir no tiene cambios sin guardar, tampoco tras Nuevo y Cancelar;
    'cargar una capa sí es un cambio
    <Fact>
    Public Sub ProyectoAbiertoNoTieneCambios()
        Dim F As frmPrincipal = VentanaPrincipalTests.Ventana()
        Dim Dir As String = Carpeta(), P As String = Path.Combine(Dir, "p.cpv")
        F.LoadFiles({VentanaPrincipalTests.Capa(Dir, "a"), EscribeGRD(Path.Combine(Dir, "m1.grd"), 2, 2, {0, 10, 0, 10, 1, 4}, {1, 2, 3, 4})})
        Assert.True(Proyecto.Save(P))
        Proyecto.Close()
        ' The file dialog opened by the menu is answered with P.
        Dim T As Timer = VentanaPrincipalTests.ResponderArchivo(P)
        Try
            F.mnuAbrProy.PerformClick()
        Finally
            T.Stop()
        End Try
        Assert.Equal(P, Proyecto.Archivo)
        Assert.False(Proyecto.Cambios)
        ' Cancelling New must leave the open project and its clean state untouched.
        NuevoProyecto(F, Sub(N) N.btCancel.PerformClick())
        Assert.Equal(P, Proyecto.Archivo)
        Assert.False(Proyecto.Cambios)
        F.LoadFiles({VentanaPrincipalTests.Capa(Dir, "b")})
        Assert.True(Proyecto.Cambios)
    End Sub

    'Proyecto > Nuevo proyecto, con la respuesta dada en la ventana del proyecto nuevo
    Private Shared Sub NuevoProyecto(ByVal F As frmPrincipal, ByVal Responde As Action(Of frmNewPROY))
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               ' ToList takes a snapshot because answering may close the form and
                               ' change OpenForms mid-loop.
                               For Each N As frmNewPROY In Application.OpenForms.OfType(Of frmNewPROY).ToList
                                   ' The timer stops before the callback, so Responde runs once
                                   ' even if it blocks or the form stays open a little longer.
                                   T.Stop() : Responde(N)
                               Next
                           End Sub
        T.Start()
        Try
            F.mnuNueProy.PerformClick()
        Finally
            T.Stop()
        End Try
    End Sub

    Private Shared Function Todos(ByVal C As Control) As IEnumerable(Of Control)
        ' Depth-first walk that yields each control and then all of its descendants. The result is
        ' every control at any nesting depth.
        Return C.Controls.Cast(Of Control).SelectMany(Function(H) {H}.Concat(Todos(H)))
    End Function

End Class
