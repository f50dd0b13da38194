' Holds the layout settings for one worksheet column: its index, widths, heading text and caption,
' number format, alignment and a set of on/off flags. Every property simply reads or writes its
' own private field, with no checks, no conversions beyond the language's own and no calls into
' Excel, so a value comes back as it was stored. Unset fields keep their type defaults: 0 for
' numbers, False for flags and Nothing for strings.
Option Strict Off
Option Explicit On

Public Class clsExcelColumn
	
	''' <summary>
	''' Index is a Short, so assigning a column number above 32767 raises an overflow at run time.
	''' </summary>
	Private mshtIndex As Short
	Public Property Index() As Short
		Get
			Index = mshtIndex
		End Get
		Set(Value As Short)
			mshtIndex = Value
		End Set
	End Property
	
	Private msglWidth As Single
	Public Property Width() As Single
		Get
			Width = msglWidth
		End Get
		Set(Value As Single)
			msglWidth = Value
		End Set
	End Property
	
	Private msglMinCol1Width As Single
	Public Property MinCol1Width() As Single
		Get
			MinCol1Width = msglMinCol1Width
		End Get
		Set(Value As Single)
			msglMinCol1Width = Value
		End Set
	End Property
	
	Private mstrHeadingText As String
	Public Property HeadingText() As String
		Get
			HeadingText = mstrHeadingText
		End Get
		Set(Value As String)
			mstrHeadingText = Value
		End Set
	End Property
	
	Private mstrNumberFormat As String
	Public Property NumberFormat() As String
		Get
			NumberFormat = mstrNumberFormat
		End Get
		Set(Value As String)
			mstrNumberFormat = Value
		End Set
	End Property
	
	Private mstrHorizontalAlignment As String
	Public Property HorizontalAlignment() As String
		Get
			HorizontalAlignment = mstrHorizontalAlignment
		End Get
		Set(Value As String)
			mstrHorizontalAlignment = Value
		End Set
	End Property
	
	Private mblnAutoWidth As Boolean
	Public Property AutoWidth() As Boolean
		Get
			AutoWidth = mblnAutoWidth
		End Get
		Set(Value As Boolean)
			mblnAutoWidth = Value
		End Set
	End Property
	
	Private mblnHideHeading As Boolean
	Public Property HideHeading() As Boolean
		Get
			HideHeading = mblnHideHeading
		End Get
		Set(Value As Boolean)
			mblnHideHeading = Value
		End Set
	End Property
	
	Private mstrComments As String
	''' <summary>
	''' The property is typed Object but stores into a String. With Option Strict Off, a non-string
	''' value is converted to its text when set, so 5 reads back as "5", and a value with no string
	''' conversion fails at run time.
	''' </summary>
	Public Property Comments() As Object
		Get
			Comments = mstrComments
		End Get
		Set(Value As Object)
			mstrComments = Value
		End Set
	End Property
	
	Private mblnWrapText As Boolean
	Public Property WrapText() As Boolean
		Get
			WrapText = mblnWrapText
		End Get
		Set(Value As Boolean)
			mblnWrapText = Value
		End Set
	End Property
	
	Private mstrCaptionAbove As String
	Public Property CaptionAbove() As String
        Get
            CaptionAbove = mstrCaptionAbove
        End Get
        Set(Value As String)
            mstrCaptionAbove = Value
        End Set
    End Property
	
	Private mintGreenCell As Short
	Public Property GreenCell() As Short
        Get
            GreenCell = mintGreenCell
        End Get
        Set(Value As Short)
            mintGreenCell = Value
        End Set
    End Property
	
	Private mblnLocked As Boolean
	Public Property Locked() As Boolean
        Get
            Locked = mblnLocked
        End Get
        Set(Value As Boolean)
            mblnLocked = Value
        End Set
    End Property
	
	Private mblnYesNo As Boolean
	Public Property YesNo() As Boolean
        Get
            YesNo = mblnYesNo
        End Get
        Set(Value As Boolean)
            mblnYesNo = Value
        End Set
    End Property
End Class
