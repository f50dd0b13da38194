' Gives names to Excel palette colour index numbers, so formatting code can set
' Interior.ColorIndex by name. The forty fields above the extra block and the sixteen after it
' take the distinct values 1 to 56 between them, so each palette slot has exactly one name here.
' The literals in FormatOutlines match names here: for example, 14 is xlColourTeal, 38 is
' xlColourLightPink, 36 is xlColourLightYellow and 37 is xlColourPaleBlue.
Option Strict Off
Option Explicit On

''' <summary>
''' The members are Shared fields, not Const, so they are read through the class name without an
''' instance. An assignment to any of them changes the value every caller sees for the rest of the
''' process.
''' </summary>
Public Class clsExcelColours
	
	Public Shared xlColourBlack As Short = 1
	
	Public Shared xlColourDarkRed As Short = 9
	Public Shared xlColourRed As Short = 3
	
	Public Shared xlColourPink As Short = 7
	Public Shared xlColourLightPink As Short = 38
	
	Public Shared xlColourBrown As Short = 53
	Public Shared xlColourOrange As Short = 46
	Public Shared xlColourLightOrange As Short = 45
	Public Shared xlColourGold As Short = 44
	Public Shared xlColourTan As Short = 40
	Public Shared xlColourOliveGreen As Short = 52
	Public Shared xlColourDarkYellow As Short = 12
	Public Shared xlColourLime As Short = 43
	Public Shared xlColourYellow As Short = 6
	Public Shared xlColourLightYellow As Short = 36
	
	Public Shared xlColourDarkGreen As Short = 51
	Public Shared xlColourGreen As Short = 10
	Public Shared xlColourSeaGreen As Short = 50
	Public Shared xlColourBrightGreen As Short = 4
	Public Shared xlColourLightGreen As Short = 35
	
	Public Shared xlColourDarkTeal As Short = 49
	Public Shared xlColourTeal As Short = 14
	Public Shared xlColourAqua As Short = 42
	Public Shared xlColourTurquoise As Short = 8
	Public Shared xlColourLightTurquoise As Short = 34
	
	Public Shared xlColourDarkBlue As Short = 11
	Public Shared xlColourBlue As Short = 5
	Public Shared xlColourLightBlue As Short = 41
	Public Shared xlColourSkyBlue As Short = 33
	Public Shared xlColourPaleBlue As Short = 37
	Public Shared xlColourIndigo As Short = 55
	Public Shared xlColourBlueGray As Short = 47
	
	Public Shared xlColourViolet As Short = 13
	Public Shared xlColourPlum As Short = 54
	Public Shared xlColourLavender As Short = 39
	
	Public Shared xlColourGray80 As Short = 56
	Public Shared xlColourGray50 As Short = 16
	Public Shared xlColourGray40 As Short = 48
	Public Shared xlColourGray25 As Short = 15
	
	Public Shared xlColourWhite As Short = 2
	
	'/ Colours not in normal palette
	Public Shared xlExtraColourPeriwinkle As Short = 17
	''' <summary>
	''' This block fills indexes 17 to 32, the slots the names above skip, so xlExtraColourDarkBlue
	''' and xlColourDarkBlue are different indexes, 25 and 11.
	''' </summary>
	Public Shared xlExtraColourDarkBlue As Short = 25
	Public Shared xlExtraColourPlum As Short = 18
	Public Shared xlExtraColourPink As Short = 26
	Public Shared xlExtraColourIvory As Short = 19
	Public Shared xlExtraColourYellow As Short = 27
	Public Shared xlExtraColourLiteTurquoise As Short = 20
	Public Shared xlExtraColourTurquoise As Short = 28
	Public Shared xlExtraColourDarkPurple As Short = 21
	Public Shared xlExtraColourViolet As Short = 29
	Public Shared xlExtraColourCoral As Short = 22
	Public Shared xlExtraColourDarkRed As Short = 30
	Public Shared xlExtraColourOceanBlue As Short = 23
	Public Shared xlExtraColourTeal As Short = 31
	Public Shared xlExtraColourIceBlue As Short = 24
	Public Shared xlExtraColourBlue As Short = 32
End Class
