' Wraps one Excel instance, held in mxl, behind simple calls for opening, saving, converting and
' closing workbooks and for adding, finding, protecting and deleting worksheets. StartSession or
' UseHostSession must run first, because they set mxl and create the column collection that
' CreateWorksheet later clears. Most other members act on whatever workbook and sheet Excel
' currently has active, so the order of ActivateWorkbook, ActivateSheet and CreateWorksheet calls
' decides which sheet later calls change. Many methods catch failures and return False, while
' others let Excel errors reach the caller.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports FenbeNix
Imports FenbeNix.Common
Imports FenbeNix.Net

Partial Public Class clsExcelApp
  ''' <summary>
  ''' The Excel instance every member works through; it stays Nothing until a session starts and is
  ''' reset to Nothing by Quit.
  ''' </summary>
  Private mxl As Excel.Application
  ''' <summary>
  ''' True when StartSession attached to an Excel that was already running rather than starting one,
  ''' which makes it skip the add-in scan.
  ''' </summary>
  Private mblnWasOpen As Boolean
  Private mxlHostApp As Excel.Application
  ''' <summary>
  ''' Created empty by both session methods and cleared whenever CreateWorksheet adds a sheet.
  ''' </summary>
  Private mcolColumns As Collection
  Private mcolColumnsWorkingSheet As Collection
  ''' <summary>
  ''' Major version number taken from Excel's version text, or 0 when that text cannot be parsed.
  ''' </summary>
  Private mintExcelVersion As Integer
  Private mstrPaperSize As String
  Private mstrHostAppAndVersion As String
  Private mshtHeadingRow As Short
  Private mblnVisible As Boolean
  Private mblnAlertsVisible As Boolean

  Private mblnScreenUpdating As Boolean
  Private mstrCompanyName As String
  Private mblnNoRecs As Boolean
  Private mstrDefaultFont As String = "A"
  Private mblnBoxCellsInReport As Boolean = True
  Private mintFormatRangeStartRow As Integer
  Private mintFormatRangeEndRow As Integer
  Private mshtFormatRangeStartColumn As Short
  Private mshtFormatRangeEndColumn As Short
  Private mrSelectedCell As Excel.Range
  Private mrSelectedRange As Excel.Range

  ''' <summary>
  ''' ANSI user32 entry points with window handles held as Integer; only FindWindow and ShowWindow
  ''' are called, from MinimiseExcel.
  ''' </summary>
  Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
  Private Declare Function FindWindowEx Lib "user32.dll" Alias "FindWindowExA" (ByVal hWnd1 As Integer, ByVal hWnd2 As Integer, ByVal lpsz1 As String, ByVal lpsz2 As String) As Integer
  Private Declare Function ShowWindow Lib "user32.dll" Alias "ShowWindow" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

  ''' <summary>
  ''' Show-state codes passed as nCmdShow to ShowWindow.
  ''' </summary>
  Private Const SW_HIDDEN = 0
  Private Const SW_NORMAL = 1
  Private Const SW_MINIMIZED = 2
  Private Const SW_MAXIMIZED = 3
  Private Const SW_NOTACTIVE = 4
  Private Const SW_UNHIDDEN = 5
  Private Const SW_MINWITHFOCUS = 6
  Private Const SW_MINNOTACTIVE = 7
  Private Const SW_RESTORE = 9

  Public ReadOnly Property Selection() As Excel.Range
    Get
      ' Returns whatever Excel currently has selected, converted to a Range.
      Return mxl.Selection
    End Get
  End Property

  ''' <summary>
  ''' Adopts the Excel instance stored in mxlHostApp rather than starting or finding one, then
  ''' applies the same setup as StartSession but always leaves Excel visible.
  ''' </summary>
  Public Function UseHostSession() As Boolean
    Dim blnOK As Boolean = False
    Dim e As Exception
    Dim sbData As System.Text.StringBuilder
    Try
      mxl = mxlHostApp
      blnOK = True
    Catch e
      MessageBox.Show(e.Message, Me.HostAppAndVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
    If blnOK Then
      mcolColumns = New Collection()
      mshtHeadingRow = 1
      mblnNoRecs = False
      mxl.Visible = True
      mxl.ErrorCheckingOptions.BackgroundChecking = False
      Try
        ' Keeps the text before the first dot of the version, so "16.0" gives 16.
        mintExcelVersion = Convert.ToInt16(ssStrings.ssLeftOfChar(mxl.Version, "."))
      Catch e
        mintExcelVersion = 0
      End Try
    End If
    Return blnOK
  End Function

  ''' <summary>
  ''' Attaches to a running Excel unless a new one is forced, and starts a new one when none is
  ''' running; returns True once mxl holds an instance.
  ''' </summary>
  Public Function StartSession(Optional ByVal blnForceNewSession As Boolean = False, Optional ByVal blnHideSession As Boolean = False) As Boolean
    Dim blnStarted As Boolean = False
    Dim e As Exception
    Dim addin As Microsoft.Office.Core.COMAddIn
    mblnWasOpen = False
    Try
      If blnForceNewSession Then
        mxl = CreateObject("Excel.Application")
        blnStarted = True
      Else
        mxl = GetObject(, "Excel.Application")
        mblnWasOpen = True
        blnStarted = True
      End If
    Catch e
      ' GetObject raises error 429 when no Excel instance is running, so that case falls back to
      ' creating one instead of reporting an error.
      If Err.Number = 429 Then      ' can't find session, so create one
        mxl = CreateObject("Excel.Application")
        blnStarted = True
      Else
        MessageBox.Show(e.Message, Me.HostAppAndVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End Try
    If blnStarted Then
      mcolColumns = New Collection()
      mshtHeadingRow = 1
      mblnNoRecs = False
      If Not blnHideSession Then
        mxl.Visible = True
      Else
        mxl.Visible = False
      End If
      ' Turns off Excel's background error checking, so no error markers appear on cells the
      ' program writes.
      mxl.ErrorCheckingOptions.BackgroundChecking = False
      Try
        mintExcelVersion = Convert.ToInt16(ssStrings.ssLeftOfChar(mxl.Version, "."))
      Catch e
        mintExcelVersion = 0
      End Try

      Try
        If Not mblnWasOpen Then
          For Each addin In mxl.COMAddIns
            If addin.Description = "Data Mining 3" Then
            End If
          Next
        End If
      Catch e

      End Try
    End If
    Return (blnStarted)
  End Function

  Public Sub CatchEvent()
    With mxl
      If .ActiveSheet.shapes("Update").clicked = True Then
      End If
    End With
  End Sub

  Public Sub SaveFile()
    With mxl
      .ActiveWorkbook.Save()
    End With
  End Sub

  ''' <summary>
  ''' Minimises the main Excel window found by its window class "XLMAIN"; this is the first such
  ''' window Windows returns, not necessarily the instance in mxl, and any failure is ignored.
  ''' </summary>
  Public Sub MinimiseExcel()
    Try
      Dim lngCLass As Integer
      Dim lngWindow As Integer
      lngCLass = FindWindow("XLMAIN", Nothing)
      lngWindow = ShowWindow(lngCLass, SW_MINIMIZED)
    Catch e As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Setting mxl to Nothing after quitting makes a second call do nothing.
  ''' </summary>
  Public Sub Quit()
    If Not (mxl Is Nothing) Then
      mxl.Quit()
      mxl = Nothing
    End If
  End Sub

  ''' <summary>
  ''' With no worksheets the loop never runs and the result is a one-element array holding Nothing.
  ''' </summary>
  Public Function WorksheetNames() As String()
    Dim i As Integer
    Dim strValues(0) As String

    For i = 1 To mxl.Worksheets.Count
      ReDim Preserve strValues(i - 1)
      strValues(i - 1) = mxl.Worksheets(i).name
    Next
    Return strValues
  End Function

  ''' <summary>
  ''' strPath is joined directly to each file name, so it must end with a path separator; True means
  ''' the workbook opened, since a failed save throws instead.
  ''' </summary>
  Public Function ConvertXLStoCSV(ByVal strPath As String, ByVal strFileXLS As String, ByVal strFileCSV As String) As Boolean
    Dim blnOK As Boolean = False
    With Me
      .StartSession()
      .HostAppAndVersion = mstrHostAppAndVersion
      If .OpenWorkbook(strPath & strFileXLS) Then
        .SaveAsCSV(strPath & strFileCSV)
        blnOK = True
      End If
    End With
    Return (blnOK)
  End Function

  ''' <summary>
  ''' Saves the active workbook as CSV, which holds only the active sheet, then closes the active
  ''' window with alerts suppressed so Excel does not prompt about the CSV format.
  ''' </summary>
  Public Sub SaveAsCSV(ByVal strFileAndPath As String)
    With mxl
      CType(.ActiveWorkbook, Excel._Workbook).SaveAs(strFileAndPath, Excel.XlFileFormat.xlCSV, _
                    Reflection.Missing.Value, Reflection.Missing.Value, _
                    Reflection.Missing.Value, False, Excel.XlSaveAsAccessMode.xlNoChange, _
                    Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value _
                    , Reflection.Missing.Value, Reflection.Missing.Value)

      .DisplayAlerts = False
      .ActiveWindow.Close(Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)
      .DisplayAlerts = True
    End With
  End Sub

  ''' <summary>
  ''' Alerts are suppressed only when blnSilent is set and are restored on both success and failure;
  ''' any failure to open returns False without a message.
  ''' </summary>
  Public Function OpenWorkbook(ByVal strFileNameWithPath As String, Optional ByVal blnSilent As Boolean = False, _
                               Optional ByVal blnUpdateLinks As Boolean = False, Optional ByVal blnReadonly As Boolean = False) As Boolean
    Dim blnDone As Boolean = False
    Dim e As Exception

    Try
      With mxl
        If blnSilent Then
          .DisplayAlerts = False
        End If
        .Workbooks.Open(strFileNameWithPath, blnUpdateLinks, blnReadonly)
        If blnSilent Then
          .DisplayAlerts = True
        End If
        blnDone = True
      End With
    Catch e
      If blnSilent AndAlso mxl IsNot Nothing Then
        mxl.DisplayAlerts = True
      End If
    End Try
    Return (blnDone)
  End Function

  ''' <summary>
  ''' The workbook is looked up by its name in Excel's Workbooks collection, not by full path; a
  ''' missing name returns False.
  ''' </summary>
  Public Function ActivateWorkbook(ByVal strFilename As String) As Boolean
    Dim blnOK As Boolean = False
    Dim e As Exception
    Try
      With mxl
        .Workbooks(strFilename).Activate()
        blnOK = True
      End With
    Catch e
    End Try
    Return (blnOK)
  End Function

  Public Function CloseWorkbook(ByVal strFilename As String) As Boolean
    Dim blnOK As Boolean = False
    Dim e As Exception
    Try
      With mxl
        ' Passing True saves changes before closing; any failure, such as an unknown name, returns
        ' False silently.
        CType(.Workbooks(strFilename), Excel._Workbook).Close(True, Reflection.Missing.Value, Reflection.Missing.Value)
        blnOK = True
      End With
    Catch e
    End Try
    Return (blnOK)
  End Function

  ''' <summary>
  ''' Minimises only the active workbook window inside Excel, unlike MinimiseExcel, which minimises
  ''' the whole application window.
  ''' </summary>
  Public Sub Minimise()
    With mxl
      .ActiveWindow.WindowState = Excel.XlWindowState.xlMinimized
    End With
  End Sub

  Public Function CloseWorkbookWithoutSaving(ByVal strFilename As String) As Boolean
    Dim blnOK As Boolean = False
    Dim e As Exception
    Try
      With mxl
        CType(.Workbooks(strFilename), Excel._Workbook).Close(False, Reflection.Missing.Value, Reflection.Missing.Value)
        blnOK = True
      End With
    Catch e
    End Try
    Return (blnOK)
  End Function

  Public Sub SetFileProps(ByVal strTitle As String, ByVal strAuthor As String, ByVal strComments As String, ByVal strCompany As String)
    ' CObj makes the property calls late-bound so the indexed BuiltinDocumentProperties items can
    ' be assigned by name.
    With CObj(mxl.ActiveWorkbook)
      .BuiltinDocumentProperties("Title") = strTitle
      .BuiltinDocumentProperties("Author") = strAuthor
      .BuiltinDocumentProperties("Comments") = strComments
      .BuiltinDocumentProperties("Company") = strCompany
    End With
  End Sub

  ''' <summary>
  ''' Returns 2 when a new workbook was added, 1 when a sheet was added to the open workbook, and -1
  ''' when it fails before either is added; blnForceLocal ignores blnUseNewWorkbook whenever a
  ''' workbook is already open.
  ''' </summary>
  Public Function CreateWorksheet(ByVal dl As clsDatabaseLogon, ByVal strSheetName _
       As String, ByVal blnUseNewWorkbook As Boolean, _
       Optional ByVal blnAfter As Boolean = False, Optional ByVal blnForceLocal As Boolean = False, _
       Optional ByVal strPath As String = "", Optional ByVal strWorkbook As String = "", _
       Optional ByVal wbCurrent As Excel.Workbook = Nothing, _
       Optional ByVal blnWorkingSheet As Boolean = False) As Integer
    Dim i As Integer
    ' this function creates a worksheet of the given name
    ' it deletes the existing worksheet of the same name if it exists
    ' so, CREATE WORKSHEET ACTUALLY WIPES OUT THE CONTENTS OF THE EXISTING SHEET
    Dim j As Integer
    Dim e As Exception
    CreateWorksheet = -1
    Try
      With mxl
        'CHECK LEN OF STR SHEET NAME
        If Len(strSheetName) > 31 Then
          MessageBox.Show("Can't create a sheet called " & strSheetName & vbCrLf & "Sheet Name will be truncated to 31 characters", Me.HostAppAndVersion, MessageBoxButtons.OK, MessageBoxIcon.Warning)
          strSheetName = Microsoft.VisualBasic.Left(strSheetName, 31)
        End If
        If blnForceLocal Then
          ' we are forcing the creation of the report in the current workbook
          If .Workbooks.Count = 0 Then
            .Workbooks.Add()
            CreateWorksheet = 2       ' a new workbook has been opened
          Else
            If Not blnAfter Then
              .Worksheets.Add(.ActiveSheet) ' we're putting the new sheet before the current one
            Else
              .Worksheets.Add(, .ActiveSheet) ' we're putting the new sheet after the current one
            End If
            CreateWorksheet = 1       ' an existing workbook has been used
          End If
        Else
          ' we are using the standard new/existing logic
          If .Workbooks.Count = 0 Then
            .Workbooks.Add()
            CreateWorksheet = 2       ' a new workbook has been opened
          Else
            If blnUseNewWorkbook Then
              .Workbooks.Add()
              CreateWorksheet = 2       ' a new workbook has been opened
            Else
              If Not blnAfter Then
                .Worksheets.Add(.ActiveSheet) ' we're putting the new sheet before the current one
              Else
                .Worksheets.Add(, .ActiveSheet) ' we're putting the new sheet after the current one
              End If
              CreateWorksheet = 1       ' an existing workbook has been used
            End If
          End If
        End If
        ' Alerts are off so the deletes below run without Excel's confirmation prompt.
        .Application.DisplayAlerts = False
        ' The new sheet is renamed to a placeholder first so that the following delete of sheets
        ' named strSheetName cannot remove the new sheet itself if Excel gave it that name; any
        ' leftover placeholder sheet is removed first so the rename cannot clash, and both loops
        ' run backwards because each delete shifts later indexes.
        For j = .Worksheets.Count To 1 Step -1
          If .Worksheets(j).Name = "temp_xyz_123" Then .Worksheets(j).Delete
        Next j
        .ActiveSheet.Name = "temp_xyz_123"
        For j = .Worksheets.Count To 1 Step -1
          If .Worksheets(j).Name = strSheetName Then .Worksheets(j).Delete
        Next j
        .ActiveSheet.Name = strSheetName
        .Application.DisplayAlerts = True
        mcolColumns.Clear()
        ' Only a call for a working sheet replaces the working-sheet column collection; other
        ' calls leave it as it was.
        If blnWorkingSheet Then
          mcolColumnsWorkingSheet = Nothing
          mcolColumnsWorkingSheet = New Collection
        End If
      End With    ' Application
    Catch e
      If mxl IsNot Nothing Then
        mxl.DisplayAlerts = True
      End If
      Dim strError As String
      strError = "Error Code: " & e.Message
      MessageBox.Show("An Error occurred adding a worksheet:" & vbCrLf & strError, dl.AppAndVersion(2), MessageBoxButtons.OK, MessageBoxIcon.Error)
      strError = Format(Date.Today, "dd/MM/yy") & " Error in clsExcelApp|CreateWorksheet: " & strError
      ' Failures are both shown to the user and appended to the log file named by dl, with the
      ' day's date as a prefix.
      ssLogFiles.AddToFile(dl.ErrorLogFile, Format(Date.Today, "dd/MM/yy") & ": " & _
                           "Error in clsExcelApp.CreateWorksheet: " & e.Message)
    End Try
  End Function

  Public Sub LockWorksheet()
    With mxl
      If .Workbooks.Count = 0 Then Return
      ' Protect and UnLockWorksheet share the same key from ssStrings, so a sheet locked here can
      ' be unlocked only with that same key.
      .ActiveSheet.Protect(DrawingObjects:=True, Contents:=True, Scenarios:=True, Password:=ssStrings.ssEncryptionKey)
    End With
  End Sub

  Public Sub UnLockWorksheet()
    With mxl
      If .Workbooks.Count = 0 Then Return
      .ActiveSheet.Unprotect(ssStrings.ssEncryptionKey)
    End With
  End Sub

  ''' <summary>
  ''' Failure, such as an unknown sheet name, shows Excel's message and returns False.
  ''' </summary>
  Public Function ActivateSheet(ByVal strSheetName As String) As Boolean
    Dim blnDone As Boolean = False
    Dim e As Exception
    Try
      With mxl
        .Application.DisplayAlerts = False
        .Worksheets(strSheetName).Activate()
        .Application.DisplayAlerts = True
        blnDone = True
      End With
    Catch e
      MessageBox.Show(e.Message)
    End Try
    Return (blnDone)
  End Function

  Public Function SelectSheet(ByVal strSheetName As String) As Boolean
    Dim blnDone As Boolean = False
    Dim e As Exception
    Try
      With mxl
        .Application.DisplayAlerts = False
        .Worksheets(strSheetName).Select()
        .Application.DisplayAlerts = True
        blnDone = True
      End With
    Catch e
      MessageBox.Show(e.Message)
    End Try
    Return (blnDone)
  End Function

  ''' <summary>
  ''' Deletes the active sheet with alerts off, so the user is not asked to confirm.
  ''' </summary>
  Public Sub DeleteCurrentSheet()
    With mxl
      .Application.DisplayAlerts = False
      .ActiveSheet.Delete()
      .Application.DisplayAlerts = True
    End With
  End Sub

  ''' <summary>
  ''' Counts sheets whose names start with strSht, then raises that count to the largest integer
  ''' suffix found, and returns one more; for sheets "Rep", "Rep2", "Rep5" and strSht "Rep" the
  ''' count is 3, suffix 5 wins, and the result is 6.
  ''' </summary>
  Public Function GetNextSheetIndex(ByVal strSht As String) As Integer
    Dim ii As Integer
    Dim intCur As Integer = 0
    Dim intThis As Integer
    With mxl
      ' With no workbook open the first index, 1, is returned.
      If .Workbooks.Count = 0 Then Return intCur + 1
      For ii = 1 To .Worksheets.Count
        If Microsoft.VisualBasic.Left(.Worksheets(ii).Name, Len(strSht)) = strSht Then
          intCur += 1
        End If
      Next ii

      For ii = 1 To .Worksheets.Count
        If Microsoft.VisualBasic.Left(.Worksheets(ii).Name, Len(strSht)) = strSht Then
          ' A matching name whose remainder is not an integer, including a name equal to strSht,
          ' adds no suffix value and only counts as a match.
          If Integer.TryParse(Microsoft.VisualBasic.Right(.Worksheets(ii).Name, Len(.Worksheets(ii).Name) - Len(strSht)), intThis) Then
            If intThis > intCur Then intCur = intThis
          End If
        End If
      Next ii
    End With    'app
    Return intCur + 1
  End Function

  ''' <summary>
  ''' Needs an exact match of the whole name and returns False when no workbook is open.
  ''' </summary>
  Public Function DoesSheetExist(ByVal strTest As String) As Boolean
    Dim i As Integer
    Dim blnFound As Boolean = False
    With mxl
      If .Workbooks.Count = 0 Then Return blnFound
      For i = 1 To .Worksheets.Count
        If .Worksheets(i).Name = strTest Then Return True
      Next i
    End With    ' Application
    Return blnFound
  End Function

  ''' <summary>
  ''' Keeps the first intLeave sheets by position and deletes the rest from the end backwards so the
  ''' remaining indexes stay valid.
  ''' </summary>
  Public Sub DeleteSheetsExcept(ByVal intLeave As Integer)
    Dim shtCounter As Int16
    With mxl
      If .Worksheets.Count > intLeave Then
        For shtCounter = .Worksheets.Count To intLeave + 1 Step -1
          ' Alerts are not turned off here, so Excel may ask the user to confirm each deletion.
          .Worksheets(shtCounter).Delete()
        Next
      End If
    End With
  End Sub


End Class    ' END CLASS DEFINITION clsExcelApp
