Option Strict Off
Option Explicit On

Partial Public Class dsWhereabouts
    Inherits Global.System.Data.DataSet

    Partial Public Class PrintDataTable
        Inherits Global.System.Data.TypedTableBase(Of PrintRow)

        Public Sub New()
            MyBase.New
            Me.TableName = "Print"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        Public ReadOnly Property iEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columniEng
            End Get
        End Property

        Public ReadOnly Property MonDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonDesc
            End Get
        End Property

        Public ReadOnly Property TueDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueDesc
            End Get
        End Property

        Public ReadOnly Property WedDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedDesc
            End Get
        End Property

        Public ReadOnly Property ThuDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuDesc
            End Get
        End Property

        Public ReadOnly Property FriDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriDesc
            End Get
        End Property

        Public ReadOnly Property SatDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatDesc
            End Get
        End Property

        Public ReadOnly Property SunDescColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunDesc
            End Get
        End Property

        Public ReadOnly Property MonSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonSite
            End Get
        End Property

        Public ReadOnly Property TueSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueSite
            End Get
        End Property

        Public ReadOnly Property WedSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedSite
            End Get
        End Property

        Public ReadOnly Property ThuSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuSite
            End Get
        End Property

        Public ReadOnly Property FriSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriSite
            End Get
        End Property

        Public ReadOnly Property SatSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatSite
            End Get
        End Property

        Public ReadOnly Property SunSiteColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunSite
            End Get
        End Property

        Public ReadOnly Property MonEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonEng
            End Get
        End Property

        Public ReadOnly Property TueEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueEng
            End Get
        End Property

        Public ReadOnly Property WedEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedEng
            End Get
        End Property

        Public ReadOnly Property ThuEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuEng
            End Get
        End Property

        Public ReadOnly Property FriEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriEng
            End Get
        End Property

        Public ReadOnly Property SatEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatEng
            End Get
        End Property

        Public ReadOnly Property SunEngColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunEng
            End Get
        End Property

        Public ReadOnly Property MonWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonW
            End Get
        End Property

        Public ReadOnly Property TueWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueW
            End Get
        End Property

        Public ReadOnly Property WedWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedW
            End Get
        End Property

        Public ReadOnly Property ThuWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuW
            End Get
        End Property

        Public ReadOnly Property FriWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriW
            End Get
        End Property

        Public ReadOnly Property SatWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatW
            End Get
        End Property

        Public ReadOnly Property SunWColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunW
            End Get
        End Property

        Public ReadOnly Property MonTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonTMA
            End Get
        End Property

        Public ReadOnly Property TueTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueTMA
            End Get
        End Property

        Public ReadOnly Property WedTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedTMA
            End Get
        End Property

        Public ReadOnly Property ThuTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuTMA
            End Get
        End Property

        Public ReadOnly Property FriTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriTMA
            End Get
        End Property

        Public ReadOnly Property SatTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatTMA
            End Get
        End Property

        Public ReadOnly Property SunTMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunTMA
            End Get
        End Property

        Public ReadOnly Property MonROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonROID
            End Get
        End Property

        Public ReadOnly Property TueROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueROID
            End Get
        End Property

        Public ReadOnly Property WedROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedROID
            End Get
        End Property

        Public ReadOnly Property ThuROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuROID
            End Get
        End Property

        Public ReadOnly Property FriROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriROID
            End Get
        End Property

        Public ReadOnly Property SatROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatROID
            End Get
        End Property

        Public ReadOnly Property SunROIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunROID
            End Get
        End Property

        Public ReadOnly Property MonSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonSCO
            End Get
        End Property

        Public ReadOnly Property TueSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueSCO
            End Get
        End Property

        Public ReadOnly Property WedSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedSCO
            End Get
        End Property

        Public ReadOnly Property ThuSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuSCO
            End Get
        End Property

        Public ReadOnly Property FriSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriSCO
            End Get
        End Property

        Public ReadOnly Property SatSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatSCO
            End Get
        End Property

        Public ReadOnly Property SunSCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunSCO
            End Get
        End Property

        Public ReadOnly Property MonUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonUDe
            End Get
        End Property

        Public ReadOnly Property TueUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueUDe
            End Get
        End Property

        Public ReadOnly Property WedUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedUDe
            End Get
        End Property

        Public ReadOnly Property ThuUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuUDe
            End Get
        End Property

        Public ReadOnly Property FriUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriUDe
            End Get
        End Property

        Public ReadOnly Property SatUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatUDe
            End Get
        End Property

        Public ReadOnly Property SunUDeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunUDe
            End Get
        End Property

        Public ReadOnly Property MonUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonUDw
            End Get
        End Property

        Public ReadOnly Property TueUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueUDw
            End Get
        End Property

        Public ReadOnly Property WedUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedUDw
            End Get
        End Property

        Public ReadOnly Property ThuUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuUDw
            End Get
        End Property

        Public ReadOnly Property FriUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriUDw
            End Get
        End Property

        Public ReadOnly Property SatUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatUDw
            End Get
        End Property

        Public ReadOnly Property SunUDwColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunUDw
            End Get
        End Property

        Public ReadOnly Property MonUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonUDs
            End Get
        End Property

        Public ReadOnly Property TueUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueUDs
            End Get
        End Property

        Public ReadOnly Property WedUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedUDs
            End Get
        End Property

        Public ReadOnly Property ThuUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuUDs
            End Get
        End Property

        Public ReadOnly Property FriUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriUDs
            End Get
        End Property

        Public ReadOnly Property SatUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatUDs
            End Get
        End Property

        Public ReadOnly Property SunUDsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunUDs
            End Get
        End Property

        Public ReadOnly Property MonUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonUDb
            End Get
        End Property

        Public ReadOnly Property TueUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueUDb
            End Get
        End Property

        Public ReadOnly Property WedUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedUDb
            End Get
        End Property

        Public ReadOnly Property ThuUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnThuUDb
            End Get
        End Property

        Public ReadOnly Property FriUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFriUDb
            End Get
        End Property

        Public ReadOnly Property SatUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSatUDb
            End Get
        End Property

        Public ReadOnly Property SunUDbColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSunUDb
            End Get
        End Property

        Public ReadOnly Property MonUDcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMonUDc
            End Get
        End Property

        Public ReadOnly Property TueUDcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTueUDc
            End Get
        End Property

        Public ReadOnly Property WedUDcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWedUDc
            End Get
        End Property

        Public Event PrintRowChanging As PrintRowChangeEventHandler

        Public Event PrintRowChanged As PrintRowChangeEventHandler

        Public Event PrintRowDeleting As PrintRowChangeEventHandler

        Public Event PrintRowDeleted As PrintRowChangeEventHandler
    End Class

    Public Delegate Sub PrintRowChangeEventHandler(ByVal sender As Object, ByVal e As PrintRowChangeEvent)

    Public Class PrintRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As PrintRow

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As PrintRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
    End Class
End Class
