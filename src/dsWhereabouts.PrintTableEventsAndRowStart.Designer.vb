Partial Public Class dsWhereabouts
    Inherits Global.System.Data.DataSet
    
    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Private Sub InitClass()
            Me.columniEng = New Global.System.Data.DataColumn("iEng", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columniEng)
            Me.columnMonDesc = New Global.System.Data.DataColumn("MonDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonDesc)
            Me.columnTueDesc = New Global.System.Data.DataColumn("TueDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueDesc)
            Me.columnWedDesc = New Global.System.Data.DataColumn("WedDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedDesc)
            Me.columnThuDesc = New Global.System.Data.DataColumn("ThuDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuDesc)
            Me.columnFriDesc = New Global.System.Data.DataColumn("FriDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriDesc)
            Me.columnSatDesc = New Global.System.Data.DataColumn("SatDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatDesc)
            Me.columnSunDesc = New Global.System.Data.DataColumn("SunDesc", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunDesc)
            Me.columnMonSite = New Global.System.Data.DataColumn("MonSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonSite)
            Me.columnTueSite = New Global.System.Data.DataColumn("TueSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueSite)
            Me.columnWedSite = New Global.System.Data.DataColumn("WedSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedSite)
            Me.columnThuSite = New Global.System.Data.DataColumn("ThuSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuSite)
            Me.columnFriSite = New Global.System.Data.DataColumn("FriSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriSite)
            Me.columnSatSite = New Global.System.Data.DataColumn("SatSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatSite)
            Me.columnSunSite = New Global.System.Data.DataColumn("SunSite", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunSite)
            Me.columnMonEng = New Global.System.Data.DataColumn("MonEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonEng)
            Me.columnTueEng = New Global.System.Data.DataColumn("TueEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueEng)
            Me.columnWedEng = New Global.System.Data.DataColumn("WedEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedEng)
            Me.columnThuEng = New Global.System.Data.DataColumn("ThuEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuEng)
            Me.columnFriEng = New Global.System.Data.DataColumn("FriEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriEng)
            Me.columnSatEng = New Global.System.Data.DataColumn("SatEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatEng)
            Me.columnSunEng = New Global.System.Data.DataColumn("SunEng", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunEng)
            Me.columnMonW = New Global.System.Data.DataColumn("MonW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonW)
            Me.columnTueW = New Global.System.Data.DataColumn("TueW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueW)
            Me.columnWedW = New Global.System.Data.DataColumn("WedW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedW)
            Me.columnThuW = New Global.System.Data.DataColumn("ThuW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuW)
            Me.columnFriW = New Global.System.Data.DataColumn("FriW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriW)
            Me.columnSatW = New Global.System.Data.DataColumn("SatW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatW)
            Me.columnSunW = New Global.System.Data.DataColumn("SunW", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunW)
            Me.columnMonTMA = New Global.System.Data.DataColumn("MonTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonTMA)
            Me.columnTueTMA = New Global.System.Data.DataColumn("TueTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueTMA)
            Me.columnWedTMA = New Global.System.Data.DataColumn("WedTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedTMA)
            Me.columnThuTMA = New Global.System.Data.DataColumn("ThuTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuTMA)
            Me.columnFriTMA = New Global.System.Data.DataColumn("FriTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriTMA)
            Me.columnSatTMA = New Global.System.Data.DataColumn("SatTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatTMA)
            Me.columnSunTMA = New Global.System.Data.DataColumn("SunTMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunTMA)
            Me.columnMonROID = New Global.System.Data.DataColumn("MonROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonROID)
            Me.columnTueROID = New Global.System.Data.DataColumn("TueROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueROID)
            Me.columnWedROID = New Global.System.Data.DataColumn("WedROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedROID)
            Me.columnThuROID = New Global.System.Data.DataColumn("ThuROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuROID)
            Me.columnFriROID = New Global.System.Data.DataColumn("FriROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriROID)
            Me.columnSatROID = New Global.System.Data.DataColumn("SatROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatROID)
            Me.columnSunROID = New Global.System.Data.DataColumn("SunROID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunROID)
            Me.columnMonSCO = New Global.System.Data.DataColumn("MonSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonSCO)
            Me.columnTueSCO = New Global.System.Data.DataColumn("TueSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueSCO)
            Me.columnWedSCO = New Global.System.Data.DataColumn("WedSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedSCO)
            Me.columnThuSCO = New Global.System.Data.DataColumn("ThuSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuSCO)
            Me.columnFriSCO = New Global.System.Data.DataColumn("FriSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriSCO)
            Me.columnSatSCO = New Global.System.Data.DataColumn("SatSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatSCO)
            Me.columnSunSCO = New Global.System.Data.DataColumn("SunSCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunSCO)
            Me.columnMonUDe = New Global.System.Data.DataColumn("MonUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonUDe)
            Me.columnTueUDe = New Global.System.Data.DataColumn("TueUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueUDe)
            Me.columnWedUDe = New Global.System.Data.DataColumn("WedUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedUDe)
            Me.columnThuUDe = New Global.System.Data.DataColumn("ThuUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuUDe)
            Me.columnFriUDe = New Global.System.Data.DataColumn("FriUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriUDe)
            Me.columnSatUDe = New Global.System.Data.DataColumn("SatUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatUDe)
            Me.columnSunUDe = New Global.System.Data.DataColumn("SunUDe", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunUDe)
            Me.columnMonUDw = New Global.System.Data.DataColumn("MonUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonUDw)
            Me.columnTueUDw = New Global.System.Data.DataColumn("TueUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueUDw)
            Me.columnWedUDw = New Global.System.Data.DataColumn("WedUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedUDw)
            Me.columnThuUDw = New Global.System.Data.DataColumn("ThuUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuUDw)
            Me.columnFriUDw = New Global.System.Data.DataColumn("FriUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriUDw)
            Me.columnSatUDw = New Global.System.Data.DataColumn("SatUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatUDw)
            Me.columnSunUDw = New Global.System.Data.DataColumn("SunUDw", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunUDw)
            Me.columnMonUDs = New Global.System.Data.DataColumn("MonUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonUDs)
            Me.columnTueUDs = New Global.System.Data.DataColumn("TueUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueUDs)
            Me.columnWedUDs = New Global.System.Data.DataColumn("WedUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedUDs)
            Me.columnThuUDs = New Global.System.Data.DataColumn("ThuUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuUDs)
            Me.columnFriUDs = New Global.System.Data.DataColumn("FriUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriUDs)
            Me.columnSatUDs = New Global.System.Data.DataColumn("SatUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatUDs)
            Me.columnSunUDs = New Global.System.Data.DataColumn("SunUDs", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunUDs)
            Me.columnMonUDb = New Global.System.Data.DataColumn("MonUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonUDb)
            Me.columnTueUDb = New Global.System.Data.DataColumn("TueUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueUDb)
            Me.columnWedUDb = New Global.System.Data.DataColumn("WedUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedUDb)
            Me.columnThuUDb = New Global.System.Data.DataColumn("ThuUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuUDb)
            Me.columnFriUDb = New Global.System.Data.DataColumn("FriUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriUDb)
            Me.columnSatUDb = New Global.System.Data.DataColumn("SatUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatUDb)
            Me.columnSunUDb = New Global.System.Data.DataColumn("SunUDb", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunUDb)
            Me.columnMonUDc = New Global.System.Data.DataColumn("MonUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonUDc)
            Me.columnTueUDc = New Global.System.Data.DataColumn("TueUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueUDc)
            Me.columnWedUDc = New Global.System.Data.DataColumn("WedUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedUDc)
            Me.columnThuUDc = New Global.System.Data.DataColumn("ThuUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuUDc)
            Me.columnFriUDc = New Global.System.Data.DataColumn("FriUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriUDc)
            Me.columnSatUDc = New Global.System.Data.DataColumn("SatUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatUDc)
            Me.columnSunUDc = New Global.System.Data.DataColumn("SunUDc", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunUDc)
            Me.columnMonOS = New Global.System.Data.DataColumn("MonOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonOS)
            Me.columnTueOS = New Global.System.Data.DataColumn("TueOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueOS)
            Me.columnWedOS = New Global.System.Data.DataColumn("WedOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedOS)
            Me.columnThuOS = New Global.System.Data.DataColumn("ThuOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuOS)
            Me.columnFriOS = New Global.System.Data.DataColumn("FriOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriOS)
            Me.columnSatOS = New Global.System.Data.DataColumn("SatOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatOS)
            Me.columnSunOS = New Global.System.Data.DataColumn("SunOS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunOS)
            Me.columnMoncP = New Global.System.Data.DataColumn("MoncP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMoncP)
            Me.columnTuecP = New Global.System.Data.DataColumn("TuecP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTuecP)
            Me.columnWedcP = New Global.System.Data.DataColumn("WedcP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedcP)
            Me.columnThucP = New Global.System.Data.DataColumn("ThucP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThucP)
            Me.columnFricP = New Global.System.Data.DataColumn("FricP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFricP)
            Me.columnSatcP = New Global.System.Data.DataColumn("SatcP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatcP)
            Me.columnSuncP = New Global.System.Data.DataColumn("SuncP", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSuncP)
            Me.columnMonP = New Global.System.Data.DataColumn("MonP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonP)
            Me.columnTueP = New Global.System.Data.DataColumn("TueP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueP)
            Me.columnWedP = New Global.System.Data.DataColumn("WedP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedP)
            Me.columnThuP = New Global.System.Data.DataColumn("ThuP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuP)
            Me.columnFriP = New Global.System.Data.DataColumn("FriP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriP)
            Me.columnSatP = New Global.System.Data.DataColumn("SatP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatP)
            Me.columnSunP = New Global.System.Data.DataColumn("SunP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunP)
            Me.columnMonC = New Global.System.Data.DataColumn("MonC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMonC)
            Me.columnTueC = New Global.System.Data.DataColumn("TueC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTueC)
            Me.columnWedC = New Global.System.Data.DataColumn("WedC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWedC)
            Me.columnThuC = New Global.System.Data.DataColumn("ThuC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnThuC)
            Me.columnFriC = New Global.System.Data.DataColumn("FriC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFriC)
            Me.columnSatC = New Global.System.Data.DataColumn("SatC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSatC)
            Me.columnSunC = New Global.System.Data.DataColumn("SunC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSunC)
            Me.columnMonDesc.MaxLength = 99
            Me.columnTueDesc.MaxLength = 99
            Me.columnWedDesc.MaxLength = 99
            Me.columnThuDesc.MaxLength = 77
            Me.columnFriDesc.MaxLength = 77
            Me.columnSatDesc.MaxLength = 77
            Me.columnSunDesc.MaxLength = 77
            Me.columnMonSite.MaxLength = 200
            Me.columnTueSite.MaxLength = 200
            Me.columnWedSite.MaxLength = 200
            Me.columnThuSite.MaxLength = 200
            Me.columnFriSite.MaxLength = 200
            Me.columnSatSite.MaxLength = 200
            Me.columnSunSite.MaxLength = 200
            Me.columnMonEng.MaxLength = 50
            Me.columnTueEng.MaxLength = 50
            Me.columnWedEng.MaxLength = 50
            Me.columnThuEng.MaxLength = 50
            Me.columnFriEng.MaxLength = 50
            Me.columnSatEng.MaxLength = 50
            Me.columnSunEng.MaxLength = 50
            Me.columnMonW.MaxLength = 300
            Me.columnTueW.MaxLength = 300
            Me.columnWedW.MaxLength = 300
            Me.columnThuW.MaxLength = 300
            Me.columnFriW.MaxLength = 300
            Me.columnSatW.MaxLength = 300
            Me.columnSunW.MaxLength = 300
            Me.columnMonTMA.MaxLength = 45
            Me.columnTueTMA.MaxLength = 45
            Me.columnWedTMA.MaxLength = 45
            Me.columnThuTMA.MaxLength = 45
            Me.columnFriTMA.MaxLength = 45
            Me.columnSatTMA.MaxLength = 45
            Me.columnSunTMA.MaxLength = 45
            Me.columnMonROID.MaxLength = 40
            Me.columnTueROID.MaxLength = 40
            Me.columnWedROID.MaxLength = 40
            Me.columnThuROID.MaxLength = 40
            Me.columnFriROID.MaxLength = 40
            Me.columnSatROID.MaxLength = 40
            Me.columnSunROID.MaxLength = 40
            Me.columnMonSCO.MaxLength = 6
            Me.columnTueSCO.MaxLength = 6
            Me.columnWedSCO.MaxLength = 6
            Me.columnThuSCO.MaxLength = 6
            Me.columnFriSCO.MaxLength = 6
            Me.columnSatSCO.MaxLength = 6
            Me.columnSunSCO.MaxLength = 6
            Me.columnMonP.MaxLength = 200
            Me.columnTueP.MaxLength = 200
            Me.columnWedP.MaxLength = 200
            Me.columnThuP.MaxLength = 200
            Me.columnFriP.MaxLength = 200
            Me.columnSatP.MaxLength = 200
            Me.columnSunP.MaxLength = 200
            Me.columnMonC.MaxLength = 1073741823
            Me.columnTueC.MaxLength = 1073741823
            Me.columnWedC.MaxLength = 1073741823
            Me.columnThuC.MaxLength = 1073741823
            Me.columnFriC.MaxLength = 1073741823
            Me.columnSatC.MaxLength = 1073741823
            Me.columnSunC.MaxLength = 1073741823
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Function NewPrintRow() As PrintRow
            Return CType(Me.NewRow,PrintRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New PrintRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(PrintRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PrintRowChanged(Me, New PrintRowChangeEvent(CType(e.Row,PrintRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent PrintRowChanging(Me, New PrintRowChangeEvent(CType(e.Row,PrintRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent PrintRowDeleted(Me, New PrintRowChangeEvent(CType(e.Row,PrintRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent PrintRowDeleting(Me, New PrintRowChangeEvent(CType(e.Row,PrintRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Sub RemovePrintRow(ByVal row As PrintRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As dsWhereabouts = New dsWhereabouts
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "PrintDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class PrintRow
        Inherits Global.System.Data.DataRow
        
        Private tablePrint As PrintDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablePrint = CType(Me.Table,PrintDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property iEng() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablePrint.iEngColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'iEng' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.iEngColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "16.0.0.0")>  _
        Public Property MonDesc() As String
            Get
                Try 
                    Return CType(Me(Me.tablePrint.MonDescColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MonDesc' in table 'Print' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablePrint.MonDescColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
