' Stand-in for Microsoft Outlook: its folders (Inbox, Drafts, Sent Items, Calendar...) are folders
' on disk under FENBENIX_OUTLOOK_FOLDER (setting or environment variable), each item a small text
' file; a sent mail goes out through the SMTP server on this machine.
Imports System.IO
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderInbox = 6
        olFolderCalendar = 9
        olFolderDrafts = 16
    End Enum

    Public Enum OlItemType
        olMailItem = 0
    End Enum

    Public Enum OlAttachmentType
        olByValue = 1
    End Enum

    <ProgId("Outlook.Application")>
    Public Class Application
        Public ReadOnly Version As String = "16.0", Explorers As New List(Of Object)
        Private mSession As New [NameSpace]

        ' No Outlook window is open here.
        Public ReadOnly Property ActiveExplorer As Object
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The Type argument is ignored, so any string gives the one session, whereas Outlook
        ''' supports only "MAPI".
        ''' </summary>
        Public Function GetNamespace(Type As String) As [NameSpace]
            Return mSession
        End Function

        ''' <summary>
        ''' ItemType is ignored and a MailItem always comes back, whereas Outlook creates the kind
        ''' of item asked for.
        ''' </summary>
        Public Function CreateItem(ItemType As OlItemType) As MailItem
            Return New MailItem
        End Function

        ''' <summary>
        ''' Does nothing, whereas Outlook closes itself.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class [NameSpace]
        Friend Shared ReadOnly Property Root As String
            Get
                Return Setting("FENBENIX_OUTLOOK_FOLDER", Path.Combine(Path.GetTempPath(), "FenbeNixOutlook"))
            End Get
        End Property

        Friend Shared Function FolderPath(FolderType As Integer, Optional owner As String = "") As String
            Dim name = If(FolderType = 5, "Sent Items", CType(FolderType, OlDefaultFolders).ToString().Substring(8))
            Return Directory.CreateDirectory(Path.Combine(Root, owner, name)).FullName
        End Function

        ''' <summary>
        ''' Profile, password and dialog are ignored, and only the root folder is made.
        ''' </summary>
        Public Sub Logon(Optional Profile As Object = Nothing, Optional Password As Object = Nothing, Optional ShowDialog As Object = Nothing, Optional NewSession As Object = Nothing)
            Directory.CreateDirectory(Root)
        End Sub

        ' Sent mail goes out at once, so there is nothing waiting to be sent or received.
        Public Sub SendAndReceive(showProgressDialog As Boolean)
        End Sub

        Public Function GetDefaultFolder(FolderType As OlDefaultFolders) As Folder
            Return New Folder With {.FolderPath = FolderPath(FolderType)}
        End Function

        Public Function CreateRecipient(RecipientName As String) As Recipient
            Return New Recipient With {.Name = RecipientName}
        End Function

        ' Another user's folder lies under a folder named for that user.
        Public Function GetSharedDefaultFolder(Recipient As Recipient, FolderType As OlDefaultFolders) As Folder
            Return New Folder With {.FolderPath = FolderPath(FolderType, Recipient.Name)}
        End Function
    End Class

    Public Class Folder
        Public FolderPath As String

        ' Calendar items are read from their files; other folders hold mail.
        Public ReadOnly Property Items As Items
            Get
                Dim list As New Items
                For Each f In Directory.GetFiles(FolderPath).OrderBy(Function(x) x)
                    Dim h = ItemFile.Read(f)
                    If h.ContainsKey("Start") Then
                        list.Add(New AppointmentItem With {.Subject = h("Subject"), .Body = h("Body"), .Start = Date.Parse(h("Start")), .[End] = Date.Parse(h("End"))})
                    Else
                        list.Add(New MailItem With {.File = f, .Subject = h("Subject"), .Body = h("Body")})
                    End If
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Does nothing, whereas Outlook shows the folder in a window.
        ''' </summary>
        Public Sub Display()
        End Sub
    End Class

    ''' <summary>
    ''' Indexed from zero like any List, whereas Outlook's Items count from one.
    ''' </summary>
    Public Class Items
        Inherits List(Of Object)
        ''' <summary>
        ''' Only carried over by Restrict, and no recurring appointment is ever expanded, unlike
        ''' Outlook.
        ''' </summary>
        Public IncludeRecurrences As Boolean

        ' Sorted on one bracketed property, such as "[Start]".
        Public Overloads Sub Sort([Property] As String, Optional Descending As Boolean = False)
            Dim strName As String = [Property].Trim("["c, "]"c)
            Dim lst = Me.OrderBy(Function(x) CallByName(x, strName, CallType.Get)).ToList()
            If Descending Then lst.Reverse()
            Clear() : AddRange(lst)
        End Sub

        ' The items that meet every "[Property] <op> 'value'" condition joined by AND; values are
        ' read as the property's type in the current culture.
        Public Function Restrict(Filter As String) As Items
            Dim r As New Items With {.IncludeRecurrences = IncludeRecurrences}
            ' Conditions are found by pattern alone, so OR, NOT or any other joiner between them
            ' still acts as AND, unlike Outlook.
            Dim conds = Regex.Matches(Filter, "\[(\w+)\]\s*(>=|<=|<>|=|>|<)\s*'([^']*)'").Cast(Of Match)()
            r.AddRange(Me.Where(Function(x) conds.All(Function(m)
                                                           Dim v As Object = CallByName(x, m.Groups(1).Value, CallType.Get)
                                                           Dim c As Integer = Comparer.Default.Compare(v, Convert.ChangeType(m.Groups(3).Value, v.GetType()))
                                                           Select Case m.Groups(2).Value
                                                               Case ">=" : Return c >= 0
                                                               Case "<=" : Return c <= 0
                                                               Case ">" : Return c > 0
                                                               Case "<" : Return c < 0
                                                               Case "=" : Return c = 0
                                                               Case Else : Return c <> 0
                                                           End Select
                                                       End Function)))
            Return r
        End Function
    End Class

    Public Class AppointmentItem
        Public Start, [End] As Date, Subject, Body As String
    End Class

    Public Class MailItem
        Public Subject As String = "", Body As String = "", HTMLBody As String = ""
        Public ReadOnly Recipients As New Recipients, Attachments As New Attachments
        Friend File As String

        ' Saved into Drafts, one file an item.
        Public Sub Save()
            If File Is Nothing Then File = Path.Combine([NameSpace].FolderPath(OlDefaultFolders.olFolderDrafts), Guid.NewGuid().ToString("N") & ".txt")
            ItemFile.Write(File, Me)
        End Sub

        ' Through the SMTP server of the program's <mailSettings>, else 127.0.0.1:2525; the
        ' FENBENIX_SMTP_HOST and FENBENIX_SMTP_PORT settings override either.
        Public Sub Send()
            Using m As New MailMessage With {.Subject = Subject}, smtp As New SmtpClient()
                If m.From Is Nothing Then m.From = New MailAddress(Environment.UserName & "@localhost")
                If HTMLBody <> "" Then m.Body = HTMLBody : m.IsBodyHtml = True Else m.Body = Body
                For Each r In Recipients
                    If r.Type = 2 Then m.CC.Add(r.Name) Else If r.Type = 3 Then m.Bcc.Add(r.Name) Else m.To.Add(r.Name)
                Next
                For Each a In Attachments
                    m.Attachments.Add(New Net.Mail.Attachment(a.PathName))
                Next
                If String.IsNullOrEmpty(smtp.Host) Then smtp.Host = "127.0.0.1" : smtp.Port = 2525
                smtp.Host = Setting("FENBENIX_SMTP_HOST", smtp.Host)
                smtp.Port = CInt(Setting("FENBENIX_SMTP_PORT", CStr(smtp.Port)))
                smtp.Send(m)
            End Using
            Delete()
            File = Path.Combine([NameSpace].FolderPath(5), Guid.NewGuid().ToString("N") & ".txt")
            ItemFile.Write(File, Me)
        End Sub

        ' The item is shown to the user, who finds it in Drafts.
        Public Sub Display(Optional Modal As Object = Nothing)
            Save()
        End Sub

        ''' <summary>
        ''' The file is removed outright, whereas Outlook moves a deleted item to Deleted Items.
        ''' </summary>
        Public Sub Delete()
            If File IsNot Nothing AndAlso IO.File.Exists(File) Then IO.File.Delete(File)
            File = Nothing
        End Sub
    End Class

    Public Class Recipients
        Inherits List(Of Recipient)

        Public Overloads Function Add(Name As String) As Recipient
            Dim r As New Recipient With {.Name = Name}
            MyBase.Add(r)
            Return r
        End Function

        ' An address resolves; a bare name is not in any address book here.
        Public Function ResolveAll() As Boolean
            For Each r In Me
                r.Resolved = r.Name.Contains("@")
            Next
            Return TrueForAll(Function(r) r.Resolved)
        End Function
    End Class

    Public Class Recipient
        Public Name As String, Type As Integer = 1, Resolved As Boolean
    End Class

    Public Class Attachments
        Inherits List(Of Attachment)

        ''' <summary>
        ''' Only Source is used, and Type, Position and DisplayName are ignored, whereas Outlook
        ''' names the attachment by DisplayName.
        ''' </summary>
        Public Overloads Function Add(Source As Object, Optional Type As Object = Nothing, Optional Position As Object = Nothing, Optional DisplayName As Object = Nothing) As Attachment
            Dim a As New Attachment With {.PathName = CStr(Source)}
            MyBase.Add(a)
            Return a
        End Function
    End Class

    Public Class Attachment
        Public PathName As String
    End Class

    ' An item's file: "Name: value" lines, a blank line, then the body.
    Friend Module ItemFile
        Friend Sub Write(file As String, m As MailItem)
            Dim who = Function(t As Integer) String.Join("; ", m.Recipients.Where(Function(r) r.Type = t).Select(Function(r) r.Name))
            IO.File.WriteAllText(file, "Subject: " & m.Subject & vbLf & "To: " & who(1) & vbLf & "CC: " & who(2) & vbLf & "BCC: " & who(3) & vbLf &
                "Attachments: " & String.Join("; ", m.Attachments.Select(Function(a) a.PathName)) & vbLf & vbLf & If(m.HTMLBody <> "", m.HTMLBody, m.Body))
        End Sub

        Friend Function Read(file As String) As Dictionary(Of String, String)
            Dim text = IO.File.ReadAllText(file).Replace(vbCrLf, vbLf), cut = text.IndexOf(vbLf & vbLf)
            Dim h As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"Subject", ""}, {"Body", If(cut < 0, "", text.Substring(cut + 2))}}
            For Each l In If(cut < 0, text, text.Substring(0, cut)).Split(ChrW(10)).Where(Function(x) x.Contains(":"))
                h(l.Substring(0, l.IndexOf(":"))) = l.Substring(l.IndexOf(":") + 1).Trim()
            Next
            Return h
        End Function
    End Module

End Namespace
