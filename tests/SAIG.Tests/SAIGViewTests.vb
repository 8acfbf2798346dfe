Imports System.IO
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
    End Sub

    <Fact>
    Public Sub CapaSinDatosDeExposicionNoEsInfraestructura()
        Assert.Equal(SAIGView.SiNO.No, CapaCuadros().Infraestructura)
    End Sub
End Class
