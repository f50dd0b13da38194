' Wraps a single Word automation session held in mwdSess. StartSession attaches to a running Word
' or launches one, and the other methods then act on that instance, so StartSession must succeed
' before they are called. Quit closes Word and clears the reference. HostAppAndVersion supplies
' the caption for error messages.
Option Explicit On

Public Class clsWordApp

    Private mwdSess As Microsoft.Office.Interop.Word.Application
    Private mstrHostAppAndVersion As String
    Private mblnVisible As Boolean
    Private mstrCompanyName As String

    Public Function StartSession() As Boolean

        Dim blnSuccess As Boolean = False

        Try

            ' GetObject with no path returns a Word instance that is already running, and raises
            ' error 429 when none is running.
            mwdSess = GetObject(, "Word.Application")
            blnSuccess = True


        Catch ex As Exception
            ' Only error 429 leads to starting a new Word; any other error is shown to the user
            ' and the method returns False.
            If Err().Number = 429 Then   '  429 = ActiveX component can't create object

                mwdSess = CreateObject("Word.Application", "")

                blnSuccess = True
            Else

                MessageBox.Show(ex.Message, mstrHostAppAndVersion, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try

        Return blnSuccess

    End Function

    Public Sub Quit()

        If Not mwdSess Is Nothing Then
            ' The cast to _Application selects the Quit method, because the Application type also
            ' exposes a Quit event with the same name.
            CType(mwdSess, Microsoft.Office.Interop.Word._Application).Quit()
            mwdSess = Nothing
        End If

    End Sub

    Public Sub AddDocument()

        With mwdSess
            .Documents.Add
        End With

    End Sub

    Public Sub OpenDocument(ByVal strFileAndPath As String)

        With mwdSess
            .Documents.Open(strFileAndPath)
        End With

    End Sub

    Public Sub Activate()
        With mwdSess
            .Activate()
        End With
    End Sub

    Public Function MakeVisible(blnYesNo As Boolean) As Boolean
        With mwdSess
            .Visible = blnYesNo
        End With
        Return True
    End Function


    Public Function SaveAs(ByVal strFileAndPath As String) As Object

        Dim objResult As Object = Nothing

        With mwdSess

            Try

                ' Any failure here, including having no open document, is swallowed, so callers
                ' get True on success and Nothing otherwise.
                With .ActiveDocument

                    .SaveAs(strFileAndPath)
                    objResult = True

                End With

            Catch ex As Exception

            End Try

        End With

        Return objResult

    End Function

    Public Sub ShowHide(ByVal blnVisible As Boolean)

        mwdSess.Visible = blnVisible

    End Sub


    Public Property HostAppAndVersion As String
        Get
            Return mstrHostAppAndVersion
        End Get
        Set(ByVal Value As String)
            mstrHostAppAndVersion = Value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            ' This only stores the flag; Word's own visibility changes only through MakeVisible or
            ' ShowHide.
            Return mblnVisible
        End Get
        Set(value As Boolean)
            mblnVisible = value
        End Set
    End Property


End Class
