Imports System.IO
Imports System.Reflection
Imports SAIG
Imports Xunit

''' <summary>
''' The map control on a form, as the main window holds it, working on files the tests write.
''' </summary>
Public Class SAIGViewTests
    Implements IDisposable

    Private ReadOnly Forma As Form
    Private ReadOnly Vista As SAIGView
    Private ReadOnly Dir As String

    Public Sub New()
        Forma = New Form With {.ClientSize = New Size(420, 320)}
        Vista = New SAIGView With {.Dock = DockStyle.Fill, .ZoomMaximo = 100000.0!, .ZoomMinimo = 0.00001!, .HabilitarRedibujado = True}
        Forma.Controls.Add(Vista)
        Forma.Show()
        Application.DoEvents()
        Dir = ArchivosPrueba.Carpeta()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Forma.Dispose()
    End Sub

    Private Function CapaCuadros() As SAIGView.Capa
        ArchivosPrueba.EscribirPoligonos(Path.Combine(Dir, "cuadros"), New Double(,) {{0, 0, 1}, {2, 0, 1}}, {"A", "B"}, {1.5, 3})
        Dim Cap As New SAIGView.Capa(Path.Combine(Dir, "cuadros.shp"))
        SAIGView.Capas.Add(Cap)
        Vista.Herramienta = SAIGView.Comandos.ZoomTotal
        Return Cap
    End Function

    Private Shared Function Trazo(ByVal Img As Bitmap, ByVal X As Double, ByVal Y As Double) As Boolean
        Dim PX As Integer = CInt(SAIGView.Geo2DibX(X)), PY As Integer = CInt(SAIGView.Geo2DibY(Y))
        For i = -1 To 1 : For j = -1 To 1
                If Img.GetPixel(PX + i, PY + j).GetBrightness < 0.5 Then Return True
        Next : Next
        Return False
    End Function

    Private Function Ancho() As Double
        Return SAIGView.Dib2GeoX(100) - SAIGView.Dib2GeoX(0)
    End Function

    ''' <summary>Raises a mouse event on the control's drawing area, as the user's mouse does.</summary>
    Private Sub Raton(ByVal Evento As String, ByVal Boton As MouseButtons, ByVal X As Double, ByVal Y As Double)
        Dim Pb As Control = Vista.Controls("pbAreaGraf")
        GetType(Control).GetMethod("OnMouse" & Evento, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Pb, {New MouseEventArgs(Boton, 1, CInt(X), CInt(Y), 0)})
    End Sub

    Private Sub Esperar(ByVal Listo As Func(Of Boolean))
        Dim T As Date = Now.AddSeconds(5)
        While Not Listo() And Now < T
            Application.DoEvents() : Threading.Thread.Sleep(20)
        End While
    End Sub

    <Fact>
    Public Sub ClicEnSeleccionDaElObjetoYSuMensaje()
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Cap.FondoAsoc = "VAL"
        SAIGView.Redibujar()
        Vista.Herramienta = SAIGView.Comandos.Seleccion
        Dim Total As Integer = -2, Obj As Object = Nothing
        Dim Mane As SAIGView.SelObjEventHandler = Sub(T As Integer, X As Single, Y As Single, ByRef Ids() As Object)
                                                       Total = T : Obj = Ids(0)
                                                   End Sub
        AddHandler SAIGView.SelObj, Mane
        Try
            Raton("Down", MouseButtons.Left, SAIGView.Geo2DibX(2.5), SAIGView.Geo2DibY(0.5))
            Raton("Up", MouseButtons.Left, SAIGView.Geo2DibX(2.5), SAIGView.Geo2DibY(0.5))
        Finally
            RemoveHandler SAIGView.SelObj, Mane
        End Try
        Assert.Equal(0, Total)
        Assert.Same(Cap, Obj.CapaPadre)
        Assert.Equal("B", Trim(Obj.Datos("NOM")))
        ' Held still over the square, the pointer gets a tooltip with the layer and the field shown (the
        ' control checks the pointer's screen position against its own bounds, so the form sits at 0, 0)
        Forma.Location = Point.Empty : Application.DoEvents()
        Dim P As New Point(CInt(SAIGView.Geo2DibX(2.5)), CInt(SAIGView.Geo2DibY(0.5)))
        Cursor.Position = Vista.Controls("pbAreaGraf").PointToScreen(P)
        Raton("Move", MouseButtons.None, P.X, P.Y)
        Dim Tt As ToolTip = GetType(SAIGView).GetField("_ttMensaje", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Vista)
        Esperar(Function() Tt.ToolTipTitle.StartsWith(Global.SAIG.My.Resources.ContRes.ContSAIGTxt4))
        Assert.Equal(Mid(Global.SAIG.My.Resources.ContRes.ContSAIGTxt4 & "1" & Space(50), 1, 30), Tt.ToolTipTitle)
        ' The text lists the layer, the object's Id and the filled field with its value (read from Mono's tooltip window)
        Dim Texto As String = CType(GetType(ToolTip).GetField("tooltip_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Tt), Control).Text
        Assert.Contains("cuadros" & vbCrLf & vbTab & "Id: 1" & vbCrLf & vbTab & "VAL: 3", Texto)
    End Sub

    <Fact>
    Public Sub UnirOtraTablaYFiltrarSusFilas()
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Dim Otra As String = Path.Combine(Dir, "cuadros_Escenario 1.dbf")
        ArchivosPrueba.EscribirDBF(Otra, {"ID", "DANO"}, {"N"c, "N"c}, {4, 8}, {0, 2}, New List(Of String()) From {New String() {"1", "0.25"}, New String() {"2", "0.75"}})
        ' As the main window joins a scenario's results: every column after the first, with a suffix, row by row
        Assert.True(Cap.ShapeAsoc.UnirTabla(Otra, "(ESC 1)", 1))
        Cap.ActualizarCampos()
        Assert.False(Cap.TablaObjetos.Columns.Contains("ID(ESC 1)"))
        Assert.Equal(0.75, CDbl(Cap.TablaObjetos.Rows(1)("DANO(ESC 1)")), 3)
        Cap.ShapeAsoc.Filtro = "[DANO(ESC 1)] > 0.5"
        Assert.Equal(1, Cap.ShapeAsoc.DBFTabla.DefaultView.Count)
        Assert.Equal("B", Trim(Cap.ShapeAsoc.DBFTabla.DefaultView(0)("NOM")))
        Cap.ShapeAsoc.Filtro = "[" & Cap.FieldNamVIS & "] = 1"
        Assert.Equal(2, Cap.ShapeAsoc.DBFTabla.DefaultView.Count)
    End Sub

    <Fact>
    Public Sub CapaSinDBFNoTieneTablaYNoCae()
        ArchivosPrueba.EscribirPoligonos(Path.Combine(Dir, "sola"), New Double(,) {{0, 0, 1}}, {"A"}, {1})
        File.Delete(Path.Combine(Dir, "sola.dbf"))
        ' A missing .dbf: the layer loads and draws with no table (the main window checks TablaAsociada for Nothing)
        Dim Sola As New SAIGView.Capa(Path.Combine(Dir, "sola.shp"))
        SAIGView.Capas.Add(Sola)
        Assert.Equal(SAIGView.SiNO.Si, Sola.Cargado)
        Assert.Equal(SAIGView.SiNO.No, Sola.DatosAsociados)
        Assert.Null(Sola.TablaAsociada)
        ' Bad column names: the fill stays unset, the filter throws for the caller's Catch and keeps
        ' the one it had, and a join with a missing table answers False
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Cap.FondoAsoc = "NADA"
        Assert.Equal("", Cap.FondoAsoc)
        Cap.ShapeAsoc.Filtro = "[VAL] > 2"
        Assert.ThrowsAny(Of DataException)(Sub() Cap.ShapeAsoc.Filtro = "[NADA] = 1")
        Assert.Equal("[VAL] > 2", Cap.ShapeAsoc.Filtro)
        Assert.False(Cap.ShapeAsoc.UnirTabla(Path.Combine(Dir, "no.dbf"), "(X)", 1))
        SAIGView.Redibujar()
        ' No half-made connection is left for the finalizer
        GC.Collect() : GC.WaitForPendingFinalizers() : GC.Collect()
    End Sub

    ''' <summary>Runs Accion on the window of type T once it shows (for modal windows opened by the code under test).</summary>
    Private Shared Sub AlAbrir(Of T As Form)(ByVal Accion As Action(Of T))
        Dim Reloj As New Timer With {.Interval = 50}
        AddHandler Reloj.Tick, Sub()
                                   Dim F As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                                   If F Is Nothing OrElse Not F.Visible Then Return
                                   Reloj.Dispose()
                                   Accion(F)
                               End Sub
        Reloj.Start()
    End Sub

    <Fact>
    Public Sub MedirDistanciaYMoverLaVista()
        CapaCuadros()
        SAIGView.Redibujar()
        Dim Pb As PictureBox = Vista.Controls("pbAreaGraf")
        ' Measuring draws the line while the button is held: the gap between the squares gets marked
        Dim X0 As Double = SAIGView.Geo2DibX(0.5), X1 As Double = SAIGView.Geo2DibX(2.5), Y0 As Double = SAIGView.Geo2DibY(0.5)
        Dim Hueco As New Point(CInt(SAIGView.Geo2DibX(1.25)), CInt(Y0))
        Assert.Equal(Color.White.ToArgb, CType(Pb.Image, Bitmap).GetPixel(Hueco.X, Hueco.Y).ToArgb)
        Vista.Herramienta = SAIGView.Comandos.Medir
        Raton("Down", MouseButtons.Left, X0, Y0)
        Raton("Move", MouseButtons.Left, X1, Y0 + 1)
        Raton("Up", MouseButtons.Left, X1, Y0 + 1)
        Assert.NotEqual(Color.White.ToArgb, CType(Pb.Image, Bitmap).GetPixel(Hueco.X, Hueco.Y).ToArgb)
        ' Dragging the map 40 pixels left moves the view 40 pixels' worth east
        Vista.Herramienta = SAIGView.Comandos.PAN
        Dim G0 As Double = SAIGView.Dib2GeoX(0), Paso As Double = 40 * Ancho() / 100
        Raton("Down", MouseButtons.Left, 100, 100)
        Raton("Move", MouseButtons.Left, 60, 100)
        Raton("Up", MouseButtons.Left, 60, 100)
        Assert.Equal(G0 + Paso, SAIGView.Dib2GeoX(0), 3)
    End Sub

    <Fact>
    Public Sub VentanasDeLaPaletaAbrenYAplican()
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Cap.FondoAsoc = "VAL" : Cap.VerPaleta = SAIGView.SiNO.Si
        SAIGView.Redibujar()
        Dim Pal As SAIGView.Paleta = Cap.PalCOLOR, U As Integer = Pal.TotalRangos - 1
        ' Manual palette: the first range's value and the last range's colour are written by hand
        AlAbrir(Of frmConfPAL)(Sub(F)
                                   F.dgRangos.Rows(0).Cells(1).Value = "1.25"
                                   F.dgRangos.Rows(U).Cells(2).Style.BackColor = Color.Lime
                                   F.btAceptar.PerformClick()
                               End Sub)
        Pal.Expandir_Rango = SAIGView.TipoPaleta.Manual
        Assert.Equal(1.25, Pal.Rangos(0), 3)
        Assert.Equal(Color.Lime.ToArgb, Pal.Brocha(U).Color.ToArgb)
        ' A double click on the legend opens the property window on the palette, and its rows edit it
        Dim Visto As Object = Nothing
        AlAbrir(Of frmCONFOBJ)(Sub(F)
                                   Visto = F.PropVisual.SelectedObject
                                   Dim G As GridItem = F.PropVisual.SelectedGridItem
                                   While G.Parent IsNot Nothing : G = G.Parent : End While
                                   Dim Fila As GridItem = G.GridItems.Cast(Of GridItem).SelectMany(Function(C) C.GridItems.Cast(Of GridItem)).First(Function(I) I.PropertyDescriptor.Name = "Descripcion")
                                   Fila.PropertyDescriptor.SetValue(Visto, "Leyenda")
                                   F.Close()
                               End Sub)
        Dim Leyenda As Control = Vista.Controls("pbAreaGraf").Controls.OfType(Of PictureBox).First(Function(C) C.Visible)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Leyenda, {EventArgs.Empty})
        Assert.Same(Pal, Visto)
        Assert.Equal("Leyenda", Pal.Descripcion)
    End Sub

    <Fact>
    Public Sub VistaAereaSigueYMueveLaVista()
        Using Aerea As New Form
            ' A 130 x 60 overview of the 3 x 1 extent: 130 / 3 pixels a unit, x = 0 at the left edge
            Dim Pb As New PictureBox With {.Bounds = New Rectangle(0, 0, 130, 70), .BackColor = Color.White}
            Aerea.Controls.Add(Pb) : Aerea.Show()
            CapaCuadros()
            SAIGView.Redibujar()
            SAIGView.VistaAerea = New SAIGView.VisAer(Pb)
            Try
                Dim EscA As Double = 130 / 3
                Vista.Herramienta = SAIGView.Comandos.ZoomMas
                SAIGView.Redibujar()
                ' The view's rectangle is shaded blue in the overview, where the view now is and not at x = 0.2
                Dim Cx As Double = SAIGView.Dib2GeoX(0) + Ancho() * SAIGView.AnchoGraf / 200
                Dim Img As Bitmap = Pb.Image
                Assert.True(Img.GetPixel(CInt(Cx * EscA), 30).B - Img.GetPixel(CInt(Cx * EscA), 30).R > 40)
                Assert.False(Img.GetPixel(CInt(0.2 * EscA), 30).B - Img.GetPixel(CInt(0.2 * EscA), 30).R > 40)
                ' Dragging that rectangle 20 pixels right moves the view 20 / (130 / 3) units east
                SAIGView.VistaAerea.Herramienta = SAIGView.VisAer.ComandosAerea.MoverVenta
                Dim G0 As Double = SAIGView.Dib2GeoX(0)
                For Each E In {"Down", "Up"}
                    GetType(Control).GetMethod("OnMouse" & E, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Pb, {New MouseEventArgs(MouseButtons.Left, 1, CInt(Cx * EscA) + If(E = "Up", 20, 0), 30, 0)})
                Next
                Assert.Equal(G0 + 20 / EscA, SAIGView.Dib2GeoX(0), 2)
            Finally
                SAIGView.VistaAerea = Nothing
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GrillaAMECambiaEscenarioIsolineasYExporta()
        ' As the main window loads a hazard set: add, recalculate, then pick scenario, intensity and moment
        Dim Gri As New SAIGView.Grilla(ArchivosPrueba.EscribirAME(Dir))
        SAIGView.Grillas.Add(Gri)
        Gri.Recalcular()
        Assert.Equal(12.0, Gri.Valor(1, 1), 3)
        Assert.Equal("E2", Gri.NomEscenario(1))
        Gri.Escenario = 1 : Gri.Intensidad = 1 : Gri.Momento = 1
        Assert.Equal(1.0, Gri.Valor(1, 1), 3)
        Gri.Momento = 0
        Gri.AplicarCambios()
        Assert.Equal(122.0, Gri.Valor(1, 1), 3)
        ' Isolines every 0.5 over 120..124 cross the cells at the four half levels
        Gri.Paso = 0.5
        Dim Iso As SAIGView.Capa = GetType(SAIGView.Grilla).GetField("CapIso", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Gri)
        Dim Niveles As New List(Of String)
        For i = 0 To Iso.CapPoliLineas.Count : Niveles.Add(Iso.CapPoliLineas(i).Tag) : Next
        Assert.Equal({120.5, 121.5, 122.5, 123.5}.Select(Function(V) Format(V, "0.00")), Niveles.Distinct)
        ' The grid exported at 0.5 spacing opens again as a grid with the same values
        Dim Sal As String = Path.Combine(Dir, "exportada.grd")
        Assert.True(Gri.ExportGRD(Sal, 1, 1, 0, 0.5, 0.5))
        Dim Otra As New SAIGView.Grilla(Sal)
        Assert.Equal(122.0, Otra.Valor(1, 1), 3) : Assert.Equal(121.0, Otra.Valor(0.5, 0.5), 3)
        ' A layer's field rasterised: each cell takes the value of the square it falls in, 0 outside
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Assert.True(Cap.ExportGRD(Path.Combine(Dir, "ras"), {"VAL"}, 0.25, 0.25))
        Dim Ras As New SAIGView.Grilla(Path.Combine(Dir, "ras[VAL].grd"))
        Assert.Equal(1.5, Ras.Valor(0.5, 0.5), 3) : Assert.Equal(3.0, Ras.Valor(2.5, 0.5), 3) : Assert.Equal(0.0, Ras.Valor(1.5, 0.5), 3)
    End Sub

    <Fact>
    Public Sub CapaDeShapeSeDibujaYSeAcerca()
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Assert.Equal(SAIGView.SiNO.Si, Cap.Cargado)
        Assert.Equal(2, Cap.TablaObjetos.Rows.Count)
        ' Extents show both squares, from x = 0 to x = 3
        Assert.InRange(Cap.LMinX, -0.001, 0.001) : Assert.InRange(Cap.LMaxX, 2.999, 3.001)
        SAIGView.Redibujar()
        Dim Img As New Bitmap(Vista.Imagen(False, False))
        ' The right side of the first square (x = 1) is drawn; the gap at x = 1.5 is not
        Assert.True(Trazo(Img, 1, 0.5)) : Assert.False(Trazo(Img, 1.5, 0.5))
        ' A text at 90 degrees stands upright in the gap between the squares
        Cap.CapTextos.Add(New SAIGView.Capa.Texto("MMMMMMMM", 1.5, 0.1, 90, 0.3))
        SAIGView.Redibujar()
        Img = New Bitmap(Vista.Imagen(False, False))
        Dim Tinta As New List(Of Point)
        For X As Integer = CInt(SAIGView.Geo2DibX(1.1)) To CInt(SAIGView.Geo2DibX(1.9))
            For Y As Integer = 0 To Img.Height - 1
                If Img.GetPixel(X, Y).GetBrightness < 0.5 Then Tinta.Add(New Point(X, Y))
            Next
        Next
        Assert.True(Tinta.Max(Function(P) P.Y) - Tinta.Min(Function(P) P.Y) > 2 * (Tinta.Max(Function(P) P.X) - Tinta.Min(Function(P) P.X)))
        ' Zoom in keeps 80 % of the width; zoom out widens it to 120 %
        Dim A0 As Double = Ancho()
        Vista.Herramienta = SAIGView.Comandos.ZoomMas
        Assert.Equal(A0 * 0.8, Ancho(), 3)
        Vista.Herramienta = SAIGView.Comandos.ZoomMenos
        Assert.Equal(A0 * 0.8 * 1.2, Ancho(), 3)
    End Sub

    <Fact>
    Public Sub RellenoPorCampoUsaLaPaletaDelCampo()
        Dim Cap As SAIGView.Capa = CapaCuadros()
        Cap.FondoAsoc = "VAL"
        Assert.Equal("VAL", Cap.FondoAsoc)
        Assert.Equal(1.5, Cap.PalCOLOR.Min, 3) : Assert.Equal(3.0, Cap.PalCOLOR.Max, 3)
        SAIGView.Redibujar()
        ' Both squares are now filled, with the colours of the two ends of the palette
        Dim Img As New Bitmap(Vista.Imagen(False, False))
        Dim C1 As Color = Img.GetPixel(CInt(SAIGView.Geo2DibX(0.5)), CInt(SAIGView.Geo2DibY(0.5)))
        Dim C2 As Color = Img.GetPixel(CInt(SAIGView.Geo2DibX(2.5)), CInt(SAIGView.Geo2DibY(0.5)))
        Assert.Equal(Cap.PalCOLOR.Brocha(0).Color.ToArgb, C1.ToArgb)
        Assert.Equal(Cap.PalCOLOR.Brocha(Cap.PalCOLOR.TotalRangos - 1).Color.ToArgb, C2.ToArgb)
    End Sub

    <Fact>
    Public Sub DeshacerYRehacerLaVista()
        CapaCuadros()
        SAIGView.Redibujar()
        Dim A0 As Double = Ancho()
        Vista.Herramienta = SAIGView.Comandos.ZoomMas
        SAIGView.Redibujar()
        Vista.Deshacer()
        Assert.Equal(A0, Ancho(), 3)
        Vista.ReaHacer()
        Assert.Equal(A0 * 0.8, Ancho(), 3)
    End Sub

    <Fact>
    Public Sub GuardarYAbrirElPlanoEnUnDesplazamiento()
        CapaCuadros()
        Vista.Herramienta = SAIGView.Comandos.ZoomMas
        SAIGView.Redibujar()
        Dim A0 As Double = Ancho(), X0 As Double = SAIGView.Dib2GeoX(0)
        Dim Arc As String = Path.Combine(Dir, "plano.sgv")
        File.WriteAllBytes(Arc, New Byte(9) {})       ' the map state starts after 10 bytes of the caller's own
        Vista.Save(Arc, 11)
        Vista.Close()
        Assert.Equal(-1, SAIGView.Capas.Count)
        Assert.True(Vista.Open(Arc, 11, 1))
        Assert.Equal(0, SAIGView.Capas.Count)
        Assert.Equal("cuadros", SAIGView.Capas(0).Nombre)
        Assert.Equal(A0, Ancho(), 3) : Assert.Equal(X0, SAIGView.Dib2GeoX(0), 3)
    End Sub

    <Fact>
    Public Sub GrillaGRDDaElValorDelPunto()
        Dim Arc As String = Path.Combine(Dir, "malla.grd")
        ArchivosPrueba.EscribirGRD(Arc, 3, 2, 0, 2, 0, 1, Function(i, j) CSng(i + 10 * j))
        Dim Gri As New SAIGView.Grilla(Arc)
        Assert.Equal(Arc, Gri.Archivo)
        SAIGView.Grillas.Add(Gri)
        Assert.Equal(0.0, Gri.Valor(0, 0), 3)
        Assert.Equal(12.0, Gri.Valor(2, 1), 3)
        Assert.Equal(11.0, Gri.Valor(1, 1), 3)
        ' Between nodes, the nearest node gives the value, also when it lies below the point
        Assert.Equal(0.0, Gri.Valor(0.2, 0.2), 3)
    End Sub

    ' A U-shaped polygon: a point in its notch lies outside it, one in an arm or the base inside
    <Fact>
    Public Sub PoligonoConcavoNoContieneSuMuesca()
        Dim Puntos As Double() = {0, 0, 3, 0, 3, 3, 2, 3, 2, 1, 1, 1, 1, 3, 0, 3, 0, 0}
        Dim Dentro = Function(X As Single, Y As Single) SAIGView.DentroPolilinea(X, Y, {0}, Puntos, New PointF(3, 3), New PointF(0, 0))
        Assert.False(Dentro(1.5, 2))
        Assert.True(Dentro(0.5, 2))
        Assert.True(Dentro(1.5, 0.5))
        Assert.False(Dentro(4, 1))
    End Sub

    <Fact>
    Public Sub CapaSinDatosDeExposicionNoEsInfraestructura()
        Assert.Equal(SAIGView.SiNO.No, CapaCuadros().Infraestructura)
    End Sub
    <Fact>
    Public Sub CamposAGrillasConSuRangoYSuExtension()
        ' Two fields exported together at a step (0.4) that doesn't divide the 3 x 1 extent: each
        ' file has its own field's range and the extent of the nodes it holds (0..2.8, 0..0.8)
        ArchivosPrueba.EscribirPoligonos(Path.Combine(Dir, "cuadros"), New Double(,) {{0, 0, 1}, {2, 0, 1}}, {"A", "B"}, {1.5, 3})
        ArchivosPrueba.EscribirDBF(Path.Combine(Dir, "cuadros.dbf"), {"VAL", "AREA"}, {"N"c, "N"c}, {8, 8}, {2, 2}, New List(Of String()) From {New String() {"1.50", "10.00"}, New String() {"3.00", "20.00"}})
        Dim Cap As New SAIGView.Capa(Path.Combine(Dir, "cuadros.shp"))
        SAIGView.Capas.Add(Cap)
        Assert.True(Cap.ExportGRD(Path.Combine(Dir, "ras"), {"VAL", "AREA"}, 0.4, 0.4))
        For Each Campo In {("VAL", 3.0), ("AREA", 20.0)}
            Using L As New BinaryReader(File.OpenRead(Path.Combine(Dir, "ras[" & Campo.Item1 & "].grd")))
                L.ReadBytes(4)
                Assert.Equal({8S, 3S}, {L.ReadInt16, L.ReadInt16})
                Dim Cab() As Double = Enumerable.Range(0, 6).Select(Function(K) L.ReadDouble).ToArray
                Assert.Equal({0, 2.8, 0, 0.8, 0, Campo.Item2}, Cab.Select(Function(V) Math.Round(V, 6)))
            End Using
        Next
    End Sub

End Class
