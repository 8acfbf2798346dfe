Imports System.IO
Imports SAIG

'-------------------------------------------------------------------
'Proyecto CAPRA: archivo .cpv
'Un encabezado con los datos del proyecto y la configuración del
'cálculo, seguido del bloque del mapa que escribe y lee SAIGView
'(Save/Open con origen de lectura dentro del archivo).
'
'Encabezado (BinaryWriter, enteros little-endian, textos con su
'longitud delante en UTF-8):
'  "CPV1"        4 bytes de identificación
'  Int32         posición (desde 0) donde empieza el bloque del mapa
'  Int32         versión del bloque del mapa (la que recibe SAIGView.Open)
'  Usuar, Pais, Descrip  textos
'  Creacion, Edicion     Int64 (Date.ToBinary)
'  Totalcálculo  Double
'  MultiRiesgo, NumEven  Int32
'  NumAme        Int32, filas de EvenMulti; luego NumAme x (NumEven+1) Int32
'  EfecSitio     Int32 cantidad y los textos
'  MascaraCAL    texto
'  MiniVista     Int32 longitud (0 = sin imagen) y la imagen PNG
'Bloque del mapa: desde la posición indicada hasta el final, tal como
'lo escribe SAIGView.Save (vacío si el proyecto no tenía mapa)
'-------------------------------------------------------------------
Public Class ClsProyCAPRA

  Public Enum TipoRiesgo
    Multiriesgo = -2
    SinEscenario = -1
  End Enum

  Private Const IDENT_CPV As String = "CPV1"
  Private Const VERSION_MAPA As Single = 2

  'Datos del proyecto
  Public Archivo As String = ""
  Public Usuar As String = ""
  Public Pais As String = ""
  Public Descrip As String = ""
  Public Creacion As Date = Now
  Public Edicion As Date = Now
  'Diferente de cero si existen resultados del cálculo
  Public Totalcálculo As Double = 0
  'Multiriesgo, SinEscenario o el índice del escenario (>= 0)
  Public MultiRiesgo As Integer = TipoRiesgo.Multiriesgo
  'Último índice de los pasos (temporalidades) del multiriesgo
  Public NumEven As Integer = 0
  'Pares .grd/.ft de efectos de sitio
  Public EfecSitio() As String = {}
  'Archivo de la máscara (recorte) del cálculo
  Public MascaraCAL As String = ""
  Public SoloLectura As Boolean = False
  Public SAIG_ASOC As SAIGView
  Public MiniVista As Image

  'Matriz amenaza x paso del multiriesgo
  Private MatEven(-1, -1) As Integer
  'Encabezado tal como se abrió o guardó por última vez
  Private EncabezadoOrg() As Byte = {}

  Public Event Abriendo()
  Public Event Avance(ByVal Porcentaje As Single)
  Public Event Mensaje(ByVal Texto As String)
  Public Event Abierto()
  Public Event Guardado()
  Public Event Cerrado()

  Public Sub New()
    EncabezadoOrg = Encabezado(False)
  End Sub

  Public Sub New(ByVal Mapa As SAIGView)
    Me.New()
    SAIG_ASOC = Mapa
  End Sub

  '-------------------------------------------------------------------
  'Participación de la amenaza en el paso (0 no, 1 sí). La matriz crece
  'al escribir fuera de sus límites; lo no escrito vale 0
  '-------------------------------------------------------------------
  Public Property EvenMulti(ByVal Amenaza As Integer, ByVal Paso As Integer) As Integer
    Get
      If Amenaza < 0 Or Paso < 0 Then Return 0
      If Amenaza > MatEven.GetUpperBound(0) Or Paso > MatEven.GetUpperBound(1) Then Return 0
      Return MatEven(Amenaza, Paso)
    End Get
    Set(ByVal value As Integer)
      Dim NuevaMat(,) As Integer
      Dim I, J As Integer
      If Amenaza > MatEven.GetUpperBound(0) Or Paso > MatEven.GetUpperBound(1) Then
        ReDim NuevaMat(Math.Max(Amenaza, MatEven.GetUpperBound(0)), Math.Max(Paso, MatEven.GetUpperBound(1)))
        For I = 0 To MatEven.GetUpperBound(0)
          For J = 0 To MatEven.GetUpperBound(1)
            NuevaMat(I, J) = MatEven(I, J)
          Next
        Next
        MatEven = NuevaMat
      End If
      MatEven(Amenaza, Paso) = value
    End Set
  End Property

  '-------------------------------------------------------------------
  'Hay cambios sin guardar: en los datos del proyecto o en el mapa
  '-------------------------------------------------------------------
  Public Property Cambios() As Boolean
    Get
      If Not IsNothing(SAIG_ASOC) AndAlso SAIG_ASOC.Cambios Then Return True
      Return Not Encabezado(False).SequenceEqual(EncabezadoOrg)
    End Get
    Set(ByVal value As Boolean)
      If Not value Then EncabezadoOrg = Encabezado(False)
      If Not IsNothing(SAIG_ASOC) Then SAIG_ASOC.Cambios = value
    End Set
  End Property

  '-------------------------------------------------------------------
  'Archivos de resultados (.dbf) del cálculo para una capa, o para
  'todas las capas de exposición seleccionadas si Capa es Nothing:
  '<raíz de la capa>_Riesgo.dbf y <raíz de la capa>_Escenario N.dbf
  '-------------------------------------------------------------------
  Public Function ArchivoSalida(ByVal Capa As SAIGView.Capa) As String()
    Dim Lista As New List(Of String)
    Dim I As Integer
    If IsNothing(Capa) Then
      For I = 0 To SAIGView.Capas.Count
        If SAIGView.Capas(I).Infraestructura And SAIGView.Capas(I).SelRiesgo Then
          Lista.AddRange(ArchivoSalida(SAIGView.Capas(I)))
        End If
      Next
      Return Lista.ToArray
    End If
    If IsNothing(Capa.ShapeAsoc) Then Return Lista.ToArray
    Dim Raiz As String = Path.GetFileNameWithoutExtension(Capa.ShapeAsoc.Archivo)
    Dim Dir As String = Path.GetDirectoryName(Capa.ShapeAsoc.Archivo)
    If Dir = "" Or Not Directory.Exists(Dir) Then Return Lista.ToArray
    For Each Arc As String In Directory.GetFiles(Dir)
      Dim Nom As String = Path.GetFileName(Arc)
      If String.Compare(Nom, Raiz & "_Riesgo.dbf", True) = 0 Then
        Lista.Insert(0, Arc)
      ElseIf Nom.StartsWith(Raiz & "_Escenario ", StringComparison.OrdinalIgnoreCase) And _
             Nom.EndsWith(".dbf", StringComparison.OrdinalIgnoreCase) Then
        Lista.Add(Arc)
      End If
    Next
    Return Lista.ToArray
  End Function

  '-------------------------------------------------------------------
  'Abre el proyecto. Con alMapa = False lee sólo el encabezado (árbol
  'de proyectos, vista previa) sin tocar el mapa ni lanzar eventos
  '-------------------------------------------------------------------
  Public Function Open(ByVal NomFile As String, ByVal alMapa As Boolean) As Boolean
    Dim PosMapa As Integer
    Dim VerMapa As Single
    Dim Ok As Boolean = True
    If alMapa Then
      RaiseEvent Abriendo()
      RaiseEvent Mensaje(My.Resources.ModPrin.ProyOpe)
      RaiseEvent Avance(0)
    End If
    Try
      Using Flujo As New FileStream(NomFile, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim Lector As New BinaryReader(Flujo, Text.Encoding.UTF8)
        If New String(Lector.ReadChars(4)) <> IDENT_CPV Then Throw New InvalidDataException(NomFile)
        PosMapa = Lector.ReadInt32
        VerMapa = Lector.ReadInt32
        LeerEncabezado(Lector)
        Ok = Flujo.Length > PosMapa
      End Using
      Archivo = NomFile
      SoloLectura = (File.GetAttributes(NomFile) And FileAttributes.ReadOnly) <> 0
      If Not alMapa Then Return True
      RaiseEvent Avance(0.2)
      If Ok And Not IsNothing(SAIG_ASOC) Then
        Ok = SAIG_ASOC.Open(NomFile, PosMapa + 1, VerMapa)
      End If
      EncabezadoOrg = Encabezado(False)
      If Not IsNothing(SAIG_ASOC) Then SAIG_ASOC.Cambios = False
      RaiseEvent Avance(1)
      If Ok Then
        RaiseEvent Mensaje(My.Resources.ModPrin.ProyCapOpenOK)
      Else
        RaiseEvent Mensaje(My.Resources.ModPrin.ProyCapOpenError)
      End If
      RaiseEvent Abierto()
      Return Ok
    Catch ex As Exception
      If alMapa Then RaiseEvent Mensaje(My.Resources.ModPrin.ProyCapOpenError & " " & ex.Message)
      Return False
    End Try
  End Function

  '-------------------------------------------------------------------
  'Guarda el proyecto: encabezado y luego el mapa a continuación. Una
  'copia (Copia = True, al exportar) no avisa Guardado
  '-------------------------------------------------------------------
  Public Function Save(ByVal NomFile As String, Optional ByVal Copia As Boolean = False) As Boolean
    Dim Datos() As Byte
    RaiseEvent Mensaje(My.Resources.ModPrin.ProySav)
    RaiseEvent Avance(0)
    Try
      Edicion = Now
      MiniVista = VistaMapa()
      Datos = Encabezado(True)
      If File.Exists(NomFile) Then File.Delete(NomFile)
      Using Flujo As New FileStream(NomFile, FileMode.CreateNew, FileAccess.Write)
        Dim Escritor As New BinaryWriter(Flujo, Text.Encoding.UTF8)
        Escritor.Write(IDENT_CPV.ToCharArray)
        Escritor.Write(CInt(12 + Datos.Length))
        Escritor.Write(CInt(VERSION_MAPA))
        Escritor.Write(Datos)
        Escritor.Flush()
      End Using
      RaiseEvent Avance(0.2)
      If Not IsNothing(SAIG_ASOC) Then SAIG_ASOC.Save(NomFile, 12 + Datos.Length + 1)
      Archivo = NomFile
      SoloLectura = False
      EncabezadoOrg = Encabezado(False)
      If Not IsNothing(SAIG_ASOC) Then SAIG_ASOC.Cambios = False
      RaiseEvent Avance(1)
      RaiseEvent Mensaje(My.Resources.ModPrin.ProySavOK)
      If Not Copia Then RaiseEvent Guardado()
      Return True
    Catch ex As Exception
      RaiseEvent Mensaje(My.Resources.ModPrin.ProyCapError1 & " " & ex.Message)
      Return False
    End Try
  End Function

  '-------------------------------------------------------------------
  'Cierra el proyecto: descarga capas y grillas del mapa (cerrando sus
  'archivos) y limpia los datos
  '-------------------------------------------------------------------
  Public Sub Close()
    If Not IsNothing(SAIG_ASOC) Then
      SAIG_ASOC.Close()
      SAIG_ASOC.Cambios = False
    End If
    Archivo = ""
    Usuar = "" : Pais = "" : Descrip = ""
    Creacion = Now : Edicion = Now
    Totalcálculo = 0
    MultiRiesgo = TipoRiesgo.Multiriesgo
    NumEven = 0
    ReDim MatEven(-1, -1)
    ReDim EfecSitio(-1)
    MascaraCAL = ""
    SoloLectura = False
    MiniVista = Nothing
    EncabezadoOrg = Encabezado(False)
    RaiseEvent Mensaje(My.Resources.ModPrin.ProyCapCloseOK)
    RaiseEvent Cerrado()
  End Sub

  'Datos del encabezado (sin el identificador ni las posiciones)
  Private Function Encabezado(ByVal ConVista As Boolean) As Byte()
    Dim I, J As Integer
    Using Flujo As New MemoryStream
      Dim Escritor As New BinaryWriter(Flujo, Text.Encoding.UTF8)
      Escritor.Write(Usuar & "") : Escritor.Write(Pais & "") : Escritor.Write(Descrip & "")
      Escritor.Write(Creacion.ToBinary) : Escritor.Write(Edicion.ToBinary)
      Escritor.Write(Totalcálculo)
      Escritor.Write(MultiRiesgo) : Escritor.Write(NumEven)
      Escritor.Write(MatEven.GetUpperBound(0) + 1)
      For I = 0 To MatEven.GetUpperBound(0)
        For J = 0 To NumEven
          Escritor.Write(EvenMulti(I, J))
        Next
      Next
      If IsNothing(EfecSitio) Then EfecSitio = New String() {}
      Escritor.Write(EfecSitio.Length)
      For I = 0 To EfecSitio.Length - 1
        Escritor.Write(EfecSitio(I) & "")
      Next
      Escritor.Write(MascaraCAL & "")
      If ConVista And Not IsNothing(MiniVista) Then
        Using Ima As New MemoryStream
          MiniVista.Save(Ima, Imaging.ImageFormat.Png)
          Escritor.Write(CInt(Ima.Length))
          Escritor.Write(Ima.ToArray)
        End Using
      Else
        Escritor.Write(0)
      End If
      Escritor.Flush()
      Return Flujo.ToArray
    End Using
  End Function

  Private Sub LeerEncabezado(ByVal Lector As BinaryReader)
    Dim I, J, NumAme, Largo As Integer
    Usuar = Lector.ReadString : Pais = Lector.ReadString : Descrip = Lector.ReadString
    Creacion = Date.FromBinary(Lector.ReadInt64) : Edicion = Date.FromBinary(Lector.ReadInt64)
    Totalcálculo = Lector.ReadDouble
    MultiRiesgo = Lector.ReadInt32 : NumEven = Lector.ReadInt32
    NumAme = Lector.ReadInt32
    ReDim MatEven(NumAme - 1, NumEven)
    For I = 0 To NumAme - 1
      For J = 0 To NumEven
        MatEven(I, J) = Lector.ReadInt32
      Next
    Next
    ReDim EfecSitio(Lector.ReadInt32 - 1)
    For I = 0 To EfecSitio.Length - 1
      EfecSitio(I) = Lector.ReadString
    Next
    MascaraCAL = Lector.ReadString
    Largo = Lector.ReadInt32
    MiniVista = Nothing
    If Largo > 0 Then
      MiniVista = New Bitmap(New MemoryStream(Lector.ReadBytes(Largo)))
    End If
  End Sub

  'Vista reducida del mapa para la vista previa del proyecto
  Private Function VistaMapa() As Image
    Dim Ima As Image
    Dim Ancho As Integer = 200
    If IsNothing(SAIG_ASOC) Then Return MiniVista
    Try
      Ima = SAIG_ASOC.Imagen(False, False)
      If Ima.Width < 1 Or Ima.Height < 1 Then Return MiniVista
      Dim Reduc As New Bitmap(Ancho, Math.Max(1, CInt(Ancho * Ima.Height / Ima.Width)))
      Using Graf As Graphics = Graphics.FromImage(Reduc)
        Graf.DrawImage(Ima, 0, 0, Reduc.Width, Reduc.Height)
      End Using
      Ima.Dispose()
      Return Reduc
    Catch ex As Exception
      Return MiniVista
    End Try
  End Function

End Class
