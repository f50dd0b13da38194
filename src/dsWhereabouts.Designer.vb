Option Strict Off
Option Explicit On

Partial Public Class dsWhereabouts
    Inherits Global.System.Data.DataSet

    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)

        Private columniEng As Global.System.Data.DataColumn

        Private columnMonDesc As Global.System.Data.DataColumn

        Private columnTueDesc As Global.System.Data.DataColumn

        Private columnWedDesc As Global.System.Data.DataColumn

        Private columnThuDesc As Global.System.Data.DataColumn

        Private columnFriDesc As Global.System.Data.DataColumn

        Private columnSatDesc As Global.System.Data.DataColumn

        Private columnSunDesc As Global.System.Data.DataColumn

        Private columnMonSite As Global.System.Data.DataColumn

        Private columnTueSite As Global.System.Data.DataColumn

        Private columnWedSite As Global.System.Data.DataColumn

        Private columnThuSite As Global.System.Data.DataColumn

        Private columnFriSite As Global.System.Data.DataColumn

        Private columnSatSite As Global.System.Data.DataColumn

        Private columnSunSite As Global.System.Data.DataColumn

        Private columnMonEng As Global.System.Data.DataColumn

        Private columnTueEng As Global.System.Data.DataColumn

        Private columnWedEng As Global.System.Data.DataColumn

        Private columnThuEng As Global.System.Data.DataColumn

        Private columnFriEng As Global.System.Data.DataColumn

        Private columnSatEng As Global.System.Data.DataColumn

        Private columnSunEng As Global.System.Data.DataColumn

        Private columnMonW As Global.System.Data.DataColumn

        Private columnTueW As Global.System.Data.DataColumn

        Private columnWedW As Global.System.Data.DataColumn

        Private columnThuW As Global.System.Data.DataColumn

        Private columnFriW As Global.System.Data.DataColumn

        Private columnSatW As Global.System.Data.DataColumn

        Private columnSunW As Global.System.Data.DataColumn

        Private columnMonTMA As Global.System.Data.DataColumn

        Private columnTueTMA As Global.System.Data.DataColumn

        Private columnWedTMA As Global.System.Data.DataColumn

        Private columnThuTMA As Global.System.Data.DataColumn

        Private columnFriTMA As Global.System.Data.DataColumn

        Private columnSatTMA As Global.System.Data.DataColumn

        Private columnSunTMA As Global.System.Data.DataColumn

        Private columnMonROID As Global.System.Data.DataColumn

        Private columnTueROID As Global.System.Data.DataColumn

        Private columnWedROID As Global.System.Data.DataColumn

        Private columnThuROID As Global.System.Data.DataColumn

        Private columnFriROID As Global.System.Data.DataColumn

        Private columnSatROID As Global.System.Data.DataColumn

        Private columnSunROID As Global.System.Data.DataColumn

        Private columnMonSCO As Global.System.Data.DataColumn

        Private columnTueSCO As Global.System.Data.DataColumn

        Private columnWedSCO As Global.System.Data.DataColumn

        Private columnThuSCO As Global.System.Data.DataColumn

        Private columnFriSCO As Global.System.Data.DataColumn

        Private columnSatSCO As Global.System.Data.DataColumn

        Private columnSunSCO As Global.System.Data.DataColumn

        Private columnMonUDe As Global.System.Data.DataColumn

        Private columnTueUDe As Global.System.Data.DataColumn

        Private columnWedUDe As Global.System.Data.DataColumn

        Private columnThuUDe As Global.System.Data.DataColumn

        Private columnFriUDe As Global.System.Data.DataColumn

        Private columnSatUDe As Global.System.Data.DataColumn

        Private columnSunUDe As Global.System.Data.DataColumn

        Private columnMonUDw As Global.System.Data.DataColumn

        Private columnTueUDw As Global.System.Data.DataColumn

        Private columnWedUDw As Global.System.Data.DataColumn

        Private columnThuUDw As Global.System.Data.DataColumn

        Private columnFriUDw As Global.System.Data.DataColumn

        Private columnSatUDw As Global.System.Data.DataColumn

        Private columnSunUDw As Global.System.Data.DataColumn

        Private columnMonUDs As Global.System.Data.DataColumn

        Private columnTueUDs As Global.System.Data.DataColumn

        Private columnWedUDs As Global.System.Data.DataColumn

        Private columnThuUDs As Global.System.Data.DataColumn

        Private columnFriUDs As Global.System.Data.DataColumn

        Private columnSatUDs As Global.System.Data.DataColumn

        Private columnSunUDs As Global.System.Data.DataColumn

        Private columnMonUDb As Global.System.Data.DataColumn

        Private columnTueUDb As Global.System.Data.DataColumn

        Private columnWedUDb As Global.System.Data.DataColumn

        Private columnThuUDb As Global.System.Data.DataColumn

        Private columnFriUDb As Global.System.Data.DataColumn

        Private columnSatUDb As Global.System.Data.DataColumn

        Private columnSunUDb As Global.System.Data.DataColumn

        Private columnMonUDc As Global.System.Data.DataColumn

        Private columnTueUDc As Global.System.Data.DataColumn

        Private columnWedUDc As Global.System.Data.DataColumn

        Private columnThuUDc As Global.System.Data.DataColumn

        Private columnFriUDc As Global.System.Data.DataColumn

        Private columnSatUDc As Global.System.Data.DataColumn

        Private columnSunUDc As Global.System.Data.DataColumn

        Private columnMonOS As Global.System.Data.DataColumn

        Private columnTueOS As Global.System.Data.DataColumn

        Private columnWedOS As Global.System.Data.DataColumn

        Private columnThuOS As Global.System.Data.DataColumn

        Private columnFriOS As Global.System.Data.DataColumn

        Private columnSatOS As Global.System.Data.DataColumn

        Private columnSunOS As Global.System.Data.DataColumn

        Private columnMoncP As Global.System.Data.DataColumn

        Private columnTuecP As Global.System.Data.DataColumn

        Private columnWedcP As Global.System.Data.DataColumn

        Private columnThucP As Global.System.Data.DataColumn

        Private columnFricP As Global.System.Data.DataColumn

        Private columnSatcP As Global.System.Data.DataColumn

        Private columnSuncP As Global.System.Data.DataColumn

        Private columnMonP As Global.System.Data.DataColumn

        Private columnTueP As Global.System.Data.DataColumn

        Private columnWedP As Global.System.Data.DataColumn

        Private columnThuP As Global.System.Data.DataColumn

        Private columnFriP As Global.System.Data.DataColumn

        Private columnSatP As Global.System.Data.DataColumn

        Private columnSunP As Global.System.Data.DataColumn

        Private columnMonC As Global.System.Data.DataColumn

        Private columnTueC As Global.System.Data.DataColumn

        Private columnWedC As Global.System.Data.DataColumn

        Private columnThuC As Global.System.Data.DataColumn

        Private columnFriC As Global.System.Data.DataColumn

        Private columnSatC As Global.System.Data.DataColumn

        Private columnSunC As Global.System.Data.DataColumn

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Public Overloads Function AddPrintRow(ByVal iEng As Integer, ByVal MonDesc As String, ByVal TueDesc As String, ByVal WedDesc As String, ByVal ThuDesc As String, ByVal FriDesc As String, ByVal SatDesc As String, ByVal SunDesc As String, ByVal MonSite As String, ByVal TueSite As String, ByVal WedSite As String, ByVal ThuSite As String, ByVal FriSite As String, ByVal SatSite As String, ByVal SunSite As String, ByVal MonEng As String, ByVal TueEng As String, ByVal WedEng As String, ByVal ThuEng As String, ByVal FriEng As String, ByVal SatEng As String, ByVal SunEng As String, ByVal MonW As String, ByVal TueW As String, ByVal WedW As String, ByVal ThuW As String, ByVal FriW As String, ByVal SatW As String, ByVal SunW As String, ByVal MonTMA As String, ByVal TueTMA As String, ByVal WedTMA As String, ByVal ThuTMA As String, ByVal FriTMA As String, ByVal SatTMA As String, ByVal SunTMA As String, ByVal MonROID As String, ByVal TueROID As String, ByVal WedROID As String, ByVal ThuROID As String, ByVal FriROID As String, ByVal SatROID As String, ByVal SunROID As String, ByVal MonSCO As String, ByVal TueSCO As String, ByVal WedSCO As String, ByVal ThuSCO As String, ByVal FriSCO As String, ByVal SatSCO As String, ByVal SunSCO As String, ByVal MonUDe As Boolean, ByVal TueUDe As Boolean, ByVal WedUDe As Boolean, ByVal ThuUDe As Boolean, ByVal FriUDe As Boolean, ByVal SatUDe As Boolean, ByVal SunUDe As Boolean, ByVal MonUDw As Boolean, ByVal TueUDw As Boolean, ByVal WedUDw As Boolean, ByVal ThuUDw As Boolean, ByVal FriUDw As Boolean, ByVal SatUDw As Boolean, ByVal SunUDw As Boolean, ByVal MonUDs As Boolean, ByVal TueUDs As Boolean, ByVal WedUDs As Boolean, ByVal ThuUDs As Boolean, ByVal FriUDs As Boolean, ByVal SatUDs As Boolean, ByVal SunUDs As Boolean, ByVal MonUDb As Boolean, ByVal TueUDb As Boolean, ByVal WedUDb As Boolean, ByVal ThuUDb As Boolean, ByVal FriUDb As Boolean, ByVal SatUDb As Boolean, ByVal SunUDb As Boolean, ByVal MonUDc As Boolean, ByVal TueUDc As Boolean, ByVal WedUDc As Boolean, ByVal ThuUDc As Boolean, ByVal FriUDc As Boolean, ByVal SatUDc As Boolean, ByVal SunUDc As Boolean, ByVal MonOS As Boolean, ByVal TueOS As Boolean, ByVal WedOS As Boolean, ByVal ThuOS As Boolean, ByVal FriOS As Boolean, ByVal SatOS As Boolean, ByVal SunOS As Boolean, ByVal MoncP As Integer, ByVal TuecP As Integer, ByVal WedcP As Integer, ByVal ThucP As Integer, ByVal FricP As Integer, ByVal SatcP As Integer, ByVal SuncP As Integer, ByVal MonP As String, ByVal TueP As String, ByVal WedP As String, ByVal ThuP As String, ByVal FriP As String, ByVal SatP As String, ByVal SunP As String, ByVal MonC As String, ByVal TueC As String, ByVal WedC As String, ByVal ThuC As String, ByVal FriC As String, ByVal SatC As String, ByVal SunC As String) As PrintRow
            Dim rowPrintRow As PrintRow = CType(Me.NewRow, PrintRow)
            Dim columnValuesArray() As Object = New Object() {iEng, MonDesc, TueDesc, WedDesc, ThuDesc, FriDesc, SatDesc, SunDesc, MonSite, TueSite, WedSite, ThuSite, FriSite, SatSite, SunSite, MonEng, TueEng, WedEng, ThuEng, FriEng, SatEng, SunEng, MonW, TueW, WedW, ThuW, FriW, SatW, SunW, MonTMA, TueTMA, WedTMA, ThuTMA, FriTMA, SatTMA, SunTMA, MonROID, TueROID, WedROID, ThuROID, FriROID, SatROID, SunROID, MonSCO, TueSCO, WedSCO, ThuSCO, FriSCO, SatSCO, SunSCO, MonUDe, TueUDe, WedUDe, ThuUDe, FriUDe, SatUDe, SunUDe, MonUDw, TueUDw, WedUDw, ThuUDw, FriUDw, SatUDw, SunUDw, MonUDs, TueUDs, WedUDs, ThuUDs, FriUDs, SatUDs, SunUDs, MonUDb, TueUDb, WedUDb, ThuUDb, FriUDb, SatUDb, SunUDb, MonUDc, TueUDc, WedUDc, ThuUDc, FriUDc, SatUDc, SunUDc, MonOS, TueOS, WedOS, ThuOS, FriOS, SatOS, SunOS, MoncP, TuecP, WedcP, ThucP, FricP, SatcP, SuncP, MonP, TueP, WedP, ThuP, FriP, SatP, SunP, MonC, TueC, WedC, ThuC, FriC, SatC, SunC}
            rowPrintRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPrintRow)
            Return rowPrintRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As PrintDataTable = CType(MyBase.Clone, PrintDataTable)
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New PrintDataTable()
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")> _
        Friend Sub InitVars()
            Me.columniEng = MyBase.Columns("iEng")
            Me.columnMonDesc = MyBase.Columns("MonDesc")
            Me.columnTueDesc = MyBase.Columns("TueDesc")
            Me.columnWedDesc = MyBase.Columns("WedDesc")
            Me.columnThuDesc = MyBase.Columns("ThuDesc")
            Me.columnFriDesc = MyBase.Columns("FriDesc")
            Me.columnSatDesc = MyBase.Columns("SatDesc")
            Me.columnSunDesc = MyBase.Columns("SunDesc")
            Me.columnMonSite = MyBase.Columns("MonSite")
            Me.columnTueSite = MyBase.Columns("TueSite")
            Me.columnWedSite = MyBase.Columns("WedSite")
            Me.columnThuSite = MyBase.Columns("ThuSite")
            Me.columnFriSite = MyBase.Columns("FriSite")
            Me.columnSatSite = MyBase.Columns("SatSite")
            Me.columnSunSite = MyBase.Columns("SunSite")
            Me.columnMonEng = MyBase.Columns("MonEng")
            Me.columnTueEng = MyBase.Columns("TueEng")
            Me.columnWedEng = MyBase.Columns("WedEng")
            Me.columnThuEng = MyBase.Columns("ThuEng")
            Me.columnFriEng = MyBase.Columns("FriEng")
            Me.columnSatEng = MyBase.Columns("SatEng")
            Me.columnSunEng = MyBase.Columns("SunEng")
            Me.columnMonW = MyBase.Columns("MonW")
            Me.columnTueW = MyBase.Columns("TueW")
            Me.columnWedW = MyBase.Columns("WedW")
            Me.columnThuW = MyBase.Columns("ThuW")
            Me.columnFriW = MyBase.Columns("FriW")
            Me.columnSatW = MyBase.Columns("SatW")
            Me.columnSunW = MyBase.Columns("SunW")
            Me.columnMonTMA = MyBase.Columns("MonTMA")
            Me.columnTueTMA = MyBase.Columns("TueTMA")
            Me.columnWedTMA = MyBase.Columns("WedTMA")
            Me.columnThuTMA = MyBase.Columns("ThuTMA")
            Me.columnFriTMA = MyBase.Columns("FriTMA")
            Me.columnSatTMA = MyBase.Columns("SatTMA")
            Me.columnSunTMA = MyBase.Columns("SunTMA")
            Me.columnMonROID = MyBase.Columns("MonROID")
            Me.columnTueROID = MyBase.Columns("TueROID")
            Me.columnWedROID = MyBase.Columns("WedROID")
            Me.columnThuROID = MyBase.Columns("ThuROID")
            Me.columnFriROID = MyBase.Columns("FriROID")
            Me.columnSatROID = MyBase.Columns("SatROID")
            Me.columnSunROID = MyBase.Columns("SunROID")
            Me.columnMonSCO = MyBase.Columns("MonSCO")
            Me.columnTueSCO = MyBase.Columns("TueSCO")
            Me.columnWedSCO = MyBase.Columns("WedSCO")
            Me.columnThuSCO = MyBase.Columns("ThuSCO")
            Me.columnFriSCO = MyBase.Columns("FriSCO")
            Me.columnSatSCO = MyBase.Columns("SatSCO")
            Me.columnSunSCO = MyBase.Columns("SunSCO")
            Me.columnMonUDe = MyBase.Columns("MonUDe")
            Me.columnTueUDe = MyBase.Columns("TueUDe")
            Me.columnWedUDe = MyBase.Columns("WedUDe")
            Me.columnThuUDe = MyBase.Columns("ThuUDe")
            Me.columnFriUDe = MyBase.Columns("FriUDe")
            Me.columnSatUDe = MyBase.Columns("SatUDe")
            Me.columnSunUDe = MyBase.Columns("SunUDe")
            Me.columnMonUDw = MyBase.Columns("MonUDw")
            Me.columnTueUDw = MyBase.Columns("TueUDw")
            Me.columnWedUDw = MyBase.Columns("WedUDw")
            Me.columnThuUDw = MyBase.Columns("ThuUDw")
            Me.columnFriUDw = MyBase.Columns("FriUDw")
            Me.columnSatUDw = MyBase.Columns("SatUDw")
            Me.columnSunUDw = MyBase.Columns("SunUDw")
            Me.columnMonUDs = MyBase.Columns("MonUDs")
            Me.columnTueUDs = MyBase.Columns("TueUDs")
            Me.columnWedUDs = MyBase.Columns("WedUDs")
            Me.columnThuUDs = MyBase.Columns("ThuUDs")
            Me.columnFriUDs = MyBase.Columns("FriUDs")
            Me.columnSatUDs = MyBase.Columns("SatUDs")
            Me.columnSunUDs = MyBase.Columns("SunUDs")
            Me.columnMonUDb = MyBase.Columns("MonUDb")
            Me.columnTueUDb = MyBase.Columns("TueUDb")
            Me.columnWedUDb = MyBase.Columns("WedUDb")
            Me.columnThuUDb = MyBase.Columns("ThuUDb")
            Me.columnFriUDb = MyBase.Columns("FriUDb")
            Me.columnSatUDb = MyBase.Columns("SatUDb")
            Me.columnSunUDb = MyBase.Columns("SunUDb")
            Me.columnMonUDc = MyBase.Columns("MonUDc")
            Me.columnTueUDc = MyBase.Columns("TueUDc")
            Me.columnWedUDc = MyBase.Columns("WedUDc")
            Me.columnThuUDc = MyBase.Columns("ThuUDc")
            Me.columnFriUDc = MyBase.Columns("FriUDc")
            Me.columnSatUDc = MyBase.Columns("SatUDc")
            Me.columnSunUDc = MyBase.Columns("SunUDc")
            Me.columnMonOS = MyBase.Columns("MonOS")
            Me.columnTueOS = MyBase.Columns("TueOS")
            Me.columnWedOS = MyBase.Columns("WedOS")
            Me.columnThuOS = MyBase.Columns("ThuOS")
            Me.columnFriOS = MyBase.Columns("FriOS")
            Me.columnSatOS = MyBase.Columns("SatOS")
            Me.columnSunOS = MyBase.Columns("SunOS")
            Me.columnMoncP = MyBase.Columns("MoncP")
            Me.columnTuecP = MyBase.Columns("TuecP")
            Me.columnWedcP = MyBase.Columns("WedcP")
            Me.columnThucP = MyBase.Columns("ThucP")
            Me.columnFricP = MyBase.Columns("FricP")
            Me.columnSatcP = MyBase.Columns("SatcP")
            Me.columnSuncP = MyBase.Columns("SuncP")
            Me.columnMonP = MyBase.Columns("MonP")
            Me.columnTueP = MyBase.Columns("TueP")
            Me.columnWedP = MyBase.Columns("WedP")
            Me.columnThuP = MyBase.Columns("ThuP")
            Me.columnFriP = MyBase.Columns("FriP")
            Me.columnSatP = MyBase.Columns("SatP")
            Me.columnSunP = MyBase.Columns("SunP")
            Me.columnMonC = MyBase.Columns("MonC")
            Me.columnTueC = MyBase.Columns("TueC")
            Me.columnWedC = MyBase.Columns("WedC")
            Me.columnThuC = MyBase.Columns("ThuC")
            Me.columnFriC = MyBase.Columns("FriC")
            Me.columnSatC = MyBase.Columns("SatC")
            Me.columnSunC = MyBase.Columns("SunC")
        End Sub

    End Class

End Class
