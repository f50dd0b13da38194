' Stand-in for Redemption (the Outlook "safe" object library): a SafeMailItem wraps an Outlook
' MailItem and passes its work on to it; MAPIUtils has nothing left to deliver, since mail is sent
' at once.
Imports System.Runtime.InteropServices

Namespace Redemption

    <ProgId("Redemption.SafeMailItem")>
    Public Class SafeMailItem
        Public Item As Object
        Private mFields As New Dictionary(Of Object, Object)

        ' MAPI properties by tag.
        Public Property Fields(PropTag As Object) As Object
            Get
                ' Only values set through Fields come back, and any other tag gives Nothing,
                ' whereas Redemption reads the item's actual MAPI properties.
                Return If(mFields.ContainsKey(PropTag), mFields(PropTag), Nothing)
            End Get
            Set(value As Object)
                mFields(PropTag) = value
            End Set
        End Property

        Public ReadOnly Property Recipients As SafeRecipients
            Get
                Return New SafeRecipients With {.Item = Item}
            End Get
        End Property

        Public ReadOnly Property Attachments As Object
            Get
                Return Item.Attachments
            End Get
        End Property

        Public Sub Save()
            Item.Save()
        End Sub

        Public Sub Send()
            Item.Send()
        End Sub

        Public Sub Display(Optional Modal As Object = Nothing)
            Item.Display()
        End Sub

        Public Sub Delete()
            Item.Delete()
        End Sub
    End Class

    Public Class SafeRecipients
        Friend Item As Object

        Public Function Add(Name As String) As SafeRecipient
            Return New SafeRecipient With {.Recipient = Item.Recipients.Add(Name)}
        End Function

        Public Function ResolveAll() As Boolean
            Return Item.Recipients.ResolveAll()
        End Function
    End Class

    Public Class SafeRecipient
        Friend Recipient As Object

        Public Property Type As Integer
            Get
                Return Recipient.Type
            End Get
            Set(value As Integer)
                Recipient.Type = value
            End Set
        End Property
    End Class

    Public Class MAPIUtils
        Public Sub DeliverNow(Optional Flags As Object = Nothing, Optional ParentWndHandle As Object = Nothing)
        End Sub

        Public Sub Cleanup()
        End Sub
    End Class

End Namespace
