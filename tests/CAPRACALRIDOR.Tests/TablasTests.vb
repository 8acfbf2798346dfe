Imports System.IO
Imports CAPRACALRIDOR
Imports Xunit

'Tablas dBase de ModPrincipal a través del reemplazo de OleDb
Public Class TablasTests
    Implements IClassFixture(Of CierreVentana)

    Private Shared Function DirPrueba() As String
        ' A new GUID folder for each call keeps tests from sharing or overwriting each other's
        ' .dbf and .mdb files.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "capra-tablas-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dir)
        ' The table routines need FrmPrin and DIR_APP. They are set here only when no earlier test
        ' has set them.
        If ModPrincipal.FrmPrin Is Nothing Then ModPrincipal.FrmPrin = New frmPrincipal
        ModPrincipal.DIR_APP = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        Return Dir
    End Function

    <Fact>
    Public Sub TablaADBFExcluyeColumnasYAcortaNombres()
        Dim Dir As String = DirPrueba()
        Dim Tabla As New DataTable("zona")
        Tabla.Columns.Add("NOMBRE", GetType(String))
        Tabla.Columns.Add("VALOR_EXPUESTO", GetType(Double))
        Tabla.Columns.Add("IDSHA314", GetType(Integer))
        Tabla.Columns.Add("PERDIDA(TOT)", GetType(Double))
        ' Two rows are added so the read-back check can reach row index 1.
        Tabla.Rows.Add("casa", 120.5, 1, 3.0)
        Tabla.Rows.Add("puente", 80.25, 2, 4.0)
        Dim Arch As String = Path.Combine(Dir, "salida.dbf")
        Assert.True(ModPrincipal.Table2DBF(Tabla, Arch))

        'Sólo el campo numérico exportado, con su nombre de 10 caracteres
        Assert.Equal(New String() {"VALOREXPUE"}, ModPrincipal.NomCamposDBF(Path.Combine(Dir, "salida.DBF")))
        ' These are filled by ConectarDBF through its ByRef parameters.
        Dim Con As OleDb.OleDbConnection = Nothing, Datos As DataSet = Nothing
        Dim Adap As OleDb.OleDbDataAdapter = Nothing, Leida As DataTable = Nothing
        ' The file was written as "salida.dbf" but is opened by an upper-case extension. Lookup
        ' must not depend on name case.
        Assert.True(ModPrincipal.ConectarDBF(Path.Combine(Dir, "salida.DBF"), Con, Datos, Adap, Leida))
        ' The connection is closed at once; only the filled DataTable is checked.
        Con.Close()
        ' The DataTable itself has two columns: the text NOMBRE and the numeric VALOREXPUE.
        Assert.Equal(2, Leida.Columns.Count)
        Assert.Equal("puente", Leida.Rows(1)("NOMBRE"))
        Assert.Equal(80.25, CDbl(Leida.Rows(1)("VALOREXPUE")), 6)
    End Sub

    <Fact>
    Public Sub TablaAAccessYDeAccessADBF()
        Dim Dir As String = DirPrueba()
        Dim Tabla As New DataTable("t")
        Tabla.Columns.Add("CLASE", GetType(String))
        Tabla.Columns.Add("AREA", GetType(Single))
        Tabla.Rows.Add("A", 1.5F)
        Dim Mdb As String = Path.Combine(Dir, "datos.mdb")
        ' The empty string array passes no extra names to Table2MDB.
        Assert.True(ModPrincipal.Table2MDB(Tabla, "PRIMERA", Mdb, New String() {}), "Table2MDB")
        Dim Dbf As String = Path.Combine(Dir, "copia.dbf")
        ' The MDB table "PRIMERA" is copied out to a separate .dbf. Only the numeric AREA column
        ' is listed by NomCamposDBF.
        Assert.True(ModPrincipal.MDB2DBF(Mdb, "PRIMERA", Dbf), "MDB2DBF")
        Assert.Equal(New String() {"AREA"}, ModPrincipal.NomCamposDBF(Dbf))
        'Una tabla que no está en el contenedor no se copia
        Assert.False(ModPrincipal.MDB2DBF(Mdb, "NOESTA", Path.Combine(Dir, "nada.dbf")))
    End Sub

    <Fact>
    Public Sub TablaQueFaltaOColumnaMalaNoDerribaElPrograma()
        Dim Dir As String = DirPrueba()
        Dim Con As OleDb.OleDbConnection = Nothing, Datos As DataSet = Nothing
        Dim Adap As OleDb.OleDbDataAdapter = Nothing, Leida As DataTable = Nothing
        ' A missing file makes ConectarDBF return False instead of throwing, and NomCamposDBF
        ' returns an empty array.
        Assert.False(ModPrincipal.ConectarDBF(Path.Combine(Dir, "falta.dbf"), Con, Datos, Adap, Leida))
        Assert.Empty(ModPrincipal.NomCamposDBF(Path.Combine(Dir, "falta.dbf")))
        Dim Tabla As New DataTable("t")
        Tabla.Columns.Add("V", GetType(Double))
        Tabla.Rows.Add(1.0)
        Assert.True(ModPrincipal.Table2DBF(Tabla, Path.Combine(Dir, "t.dbf")))
        Dim Cmd As New OleDb.OleDbCommand
        Cmd.Connection = New OleDb.OleDbConnection
        ' The folder, not the file, is the Data Source. Each .dbf in it is read as a table named
        ' after its file, so "t.dbf" is table [t].
        Cmd.Connection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & Dir & """;Extended Properties=dBASE IV;"
        Cmd.CommandText = "SELECT [NOHAY] FROM [t]"
        Cmd.Connection.Open()
        ' Selecting a column the file does not have must fail inside the reader, where the caller
        ' can catch it.
        Assert.ThrowsAny(Of Exception)(Sub() Cmd.ExecuteReader())
        Cmd.Connection.Close()
        ' A collection is forced and pending finalizers run before the test ends. Unreferenced
        ' data objects created above are finalized now rather than during a later test.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class
