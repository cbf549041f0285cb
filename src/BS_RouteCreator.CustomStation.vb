Imports System.Windows.Forms
Imports GTA
Imports GTA.Math
Imports GTA.Native
Imports NativeUI
Imports System.Math
Imports System

Partial Public Class BS_RouteCreator
	Inherits Script
	
	''' <summary>
	''' This is the default indexed property over CustomStation1 to CustomStation150, so other code
	''' can write obj(n) to read or set stop n. Numbering starts at 1, not 0: obj(1) is
	''' CustomStation1 and obj(150) is CustomStation150. Each number maps to exactly one field, so
	''' setting obj(7) changes only CustomStation7.
	''' </summary>
	Default Public Property CustomStation(Index As Integer) As Vector3
		Get
			' The branches are tested in order from 1 upward, and the first match returns. A high
			' index such as 150 therefore passes 149 failed tests before it is found. Changing the
			' order would not change any result, because no two branches test the same number.
			If Index = 1 Then
				' Index 1 lines up with position 0 of InstalledCustomStations, so indexer number n
				' and list position n - 1 name the same stop. With NextCustomStationIndex at its
				' start value of 1, obj(NextCustomStationIndex) reads this field.
				Return CustomStation1
			ElseIf Index = 2 Then
				Return CustomStation2
			ElseIf Index = 3 Then
				Return CustomStation3
			ElseIf Index = 4 Then
				Return CustomStation4
			ElseIf Index = 5 Then
				Return CustomStation5
			ElseIf Index = 6 Then
				Return CustomStation6
			ElseIf Index = 7 Then
				' Each branch hands back the field's value, not a reference to the field. Because
				' GTA.Math.Vector3 is a structure, a caller cannot move a stop by changing X, Y or
				' Z on the result. It has to assign a whole vector through the setter, for example
				' obj(7) = New Vector3(x, y, z).
				Return CustomStation7
			ElseIf Index = 8 Then
				Return CustomStation8
			ElseIf Index = 9 Then
				Return CustomStation9
			ElseIf Index = 10 Then
				Return CustomStation10
			ElseIf Index = 11 Then
				Return CustomStation11
			ElseIf Index = 12 Then
				Return CustomStation12
			ElseIf Index = 13 Then
				Return CustomStation13
			ElseIf Index = 14 Then
				Return CustomStation14
			ElseIf Index = 15 Then
				Return CustomStation15
			ElseIf Index = 16 Then
				Return CustomStation16
			ElseIf Index = 17 Then
				Return CustomStation17
			ElseIf Index = 18 Then
				Return CustomStation18
			ElseIf Index = 19 Then
				Return CustomStation19
			ElseIf Index = 20 Then
				' Until something is written, every field read here holds (0, 0, 0), the value
				' given in its declaration. A result of (0, 0, 0) from obj(20) therefore means
				' either never set or set to exactly that point, and this property cannot tell the
				' two apart.
				Return CustomStation20
			ElseIf Index = 21 Then
				Return CustomStation21
			ElseIf Index = 22 Then
				Return CustomStation22
			ElseIf Index = 23 Then
				Return CustomStation23
			ElseIf Index = 24 Then
				Return CustomStation24
			ElseIf Index = 25 Then
				Return CustomStation25
			ElseIf Index = 26 Then
				Return CustomStation26
			ElseIf Index = 27 Then
				Return CustomStation27
			ElseIf Index = 28 Then
				Return CustomStation28
			ElseIf Index = 29 Then
				Return CustomStation29
			ElseIf Index = 30 Then
				Return CustomStation30
			ElseIf Index = 31 Then
				Return CustomStation31
			ElseIf Index = 32 Then
				Return CustomStation32
			ElseIf Index = 33 Then
				Return CustomStation33
			ElseIf Index = 34 Then
				Return CustomStation34
			ElseIf Index = 35 Then
				Return CustomStation35
			ElseIf Index = 36 Then
				Return CustomStation36
			ElseIf Index = 37 Then
				Return CustomStation37
			ElseIf Index = 38 Then
				Return CustomStation38
			ElseIf Index = 39 Then
				Return CustomStation39
			ElseIf Index = 40 Then
				Return CustomStation40
			ElseIf Index = 41 Then
				Return CustomStation41
			ElseIf Index = 42 Then
				Return CustomStation42
			ElseIf Index = 43 Then
				Return CustomStation43
			ElseIf Index = 44 Then
				Return CustomStation44
			ElseIf Index = 45 Then
				Return CustomStation45
			ElseIf Index = 46 Then
				Return CustomStation46
			ElseIf Index = 47 Then
				Return CustomStation47
			ElseIf Index = 48 Then
				Return CustomStation48
			ElseIf Index = 49 Then
				Return CustomStation49
			ElseIf Index = 50 Then
				' Each number has one getter branch and one setter test, and the two must stay in
				' step. A 151st stop would need a new field, a branch here, a test in the setter
				' and an entry in InstalledCustomStations; until all four exist, obj(151) keeps
				' reading station 1.
				Return CustomStation50
			ElseIf Index = 51 Then
				Return CustomStation51
			ElseIf Index = 52 Then
				Return CustomStation52
			ElseIf Index = 53 Then
				Return CustomStation53
			ElseIf Index = 54 Then
				Return CustomStation54
			ElseIf Index = 55 Then
				Return CustomStation55
			ElseIf Index = 56 Then
				Return CustomStation56
			ElseIf Index = 57 Then
				Return CustomStation57
			ElseIf Index = 58 Then
				Return CustomStation58
			ElseIf Index = 59 Then
				Return CustomStation59
			ElseIf Index = 60 Then
				Return CustomStation60
			ElseIf Index = 61 Then
				Return CustomStation61
			ElseIf Index = 62 Then
				Return CustomStation62
			ElseIf Index = 63 Then
				Return CustomStation63
			ElseIf Index = 64 Then
				Return CustomStation64
			ElseIf Index = 65 Then
				Return CustomStation65
			ElseIf Index = 66 Then
				Return CustomStation66
			ElseIf Index = 67 Then
				Return CustomStation67
			ElseIf Index = 68 Then
				Return CustomStation68
			ElseIf Index = 69 Then
				Return CustomStation69
			ElseIf Index = 70 Then
				Return CustomStation70
			ElseIf Index = 71 Then
				Return CustomStation71
			ElseIf Index = 72 Then
				Return CustomStation72
			ElseIf Index = 73 Then
				Return CustomStation73
			ElseIf Index = 74 Then
				Return CustomStation74
			ElseIf Index = 75 Then
				Return CustomStation75
			ElseIf Index = 76 Then
				Return CustomStation76
			ElseIf Index = 77 Then
				Return CustomStation77
			ElseIf Index = 78 Then
				Return CustomStation78
			ElseIf Index = 79 Then
				Return CustomStation79
			ElseIf Index = 80 Then
				Return CustomStation80
			ElseIf Index = 81 Then
				Return CustomStation81
			ElseIf Index = 82 Then
				Return CustomStation82
			ElseIf Index = 83 Then
				Return CustomStation83
			ElseIf Index = 84 Then
				Return CustomStation84
			ElseIf Index = 85 Then
				Return CustomStation85
			ElseIf Index = 86 Then
				Return CustomStation86
			ElseIf Index = 87 Then
				Return CustomStation87
			ElseIf Index = 88 Then
				Return CustomStation88
			ElseIf Index = 89 Then
				Return CustomStation89
			ElseIf Index = 90 Then
				Return CustomStation90
			ElseIf Index = 91 Then
				Return CustomStation91
			ElseIf Index = 92 Then
				Return CustomStation92
			ElseIf Index = 93 Then
				Return CustomStation93
			ElseIf Index = 94 Then
				Return CustomStation94
			ElseIf Index = 95 Then
				Return CustomStation95
			ElseIf Index = 96 Then
				Return CustomStation96
			ElseIf Index = 97 Then
				Return CustomStation97
			ElseIf Index = 98 Then
				Return CustomStation98
			ElseIf Index = 99 Then
				Return CustomStation99
			ElseIf Index = 100 Then
				' Reaching this branch takes 100 comparisons, and obj(150) takes 150. The cost
				' grows with the number, but the result for any in-range index is the same single
				' field.
				Return CustomStation100
			ElseIf Index = 101 Then
				Return CustomStation101
			ElseIf Index = 102 Then
				Return CustomStation102
			ElseIf Index = 103 Then
				Return CustomStation103
			ElseIf Index = 104 Then
				Return CustomStation104
			ElseIf Index = 105 Then
				Return CustomStation105
			ElseIf Index = 106 Then
				Return CustomStation106
			ElseIf Index = 107 Then
				Return CustomStation107
			ElseIf Index = 108 Then
				Return CustomStation108
			ElseIf Index = 109 Then
				Return CustomStation109
			ElseIf Index = 110 Then
				Return CustomStation110
			ElseIf Index = 111 Then
				Return CustomStation111
			ElseIf Index = 112 Then
				Return CustomStation112
			ElseIf Index = 113 Then
				Return CustomStation113
			ElseIf Index = 114 Then
				Return CustomStation114
			ElseIf Index = 115 Then
				Return CustomStation115
			ElseIf Index = 116 Then
				Return CustomStation116
			ElseIf Index = 117 Then
				Return CustomStation117
			ElseIf Index = 118 Then
				Return CustomStation118
			ElseIf Index = 119 Then
				Return CustomStation119
			ElseIf Index = 120 Then
				Return CustomStation120
			ElseIf Index = 121 Then
				Return CustomStation121
			ElseIf Index = 122 Then
				Return CustomStation122
			ElseIf Index = 123 Then
				Return CustomStation123
			ElseIf Index = 124 Then
				Return CustomStation124
			ElseIf Index = 125 Then
				Return CustomStation125
			ElseIf Index = 126 Then
				Return CustomStation126
			ElseIf Index = 127 Then
				Return CustomStation127
			ElseIf Index = 128 Then
				Return CustomStation128
			ElseIf Index = 129 Then
				Return CustomStation129
			ElseIf Index = 130 Then
				Return CustomStation130
			ElseIf Index = 131 Then
				Return CustomStation131
			ElseIf Index = 132 Then
				Return CustomStation132
			ElseIf Index = 133 Then
				Return CustomStation133
			ElseIf Index = 134 Then
				Return CustomStation134
			ElseIf Index = 135 Then
				Return CustomStation135
			ElseIf Index = 136 Then
				Return CustomStation136
			ElseIf Index = 137 Then
				Return CustomStation137
			ElseIf Index = 138 Then
				Return CustomStation138
			ElseIf Index = 139 Then
				Return CustomStation139
			ElseIf Index = 140 Then
				Return CustomStation140
			ElseIf Index = 141 Then
				Return CustomStation141
			ElseIf Index = 142 Then
				Return CustomStation142
			ElseIf Index = 143 Then
				Return CustomStation143
			ElseIf Index = 144 Then
				Return CustomStation144
			ElseIf Index = 145 Then
				Return CustomStation145
			ElseIf Index = 146 Then
				Return CustomStation146
			ElseIf Index = 147 Then
				Return CustomStation147
			ElseIf Index = 148 Then
				Return CustomStation148
			ElseIf Index = 149 Then
				Return CustomStation149
			ElseIf Index = 150 Then
				' This is the highest in-range number and the last ElseIf. obj(150) reads the
				' field that also supplied the last entry of InstalledCustomStations, at list
				' position 149.
				Return CustomStation150
			Else
				' Any index outside 1 to 150, including 0 and negative numbers, reaches this
				' branch and reads station 1. A caller therefore cannot tell a bad index from a
				' real read of the first stop, so code that must know has to check the range
				' before reading.
				Return CustomStation1
			End If
		End Get
		Set(value As Vector3)
			' A write to an index outside 1 to 150 fails every test below and changes nothing,
			' with no exception or flag to show it. The getter treats the same index differently
			' and returns station 1. So writing a position to index 0 and reading index 0 back
			' gives station 1, not the value just written.
			If Index = 1 Then
				' Only the field changes here. InstalledCustomStations was filled from these
				' fields when the script object was built, and this setter does not touch it.
				' After obj(1) = p, the field and list entry 0 can hold different vectors.
				CustomStation1 = value
			End If
			' Each test is a separate If rather than an ElseIf, so every write runs all 150
			' comparisons, even after an earlier one matched. No two tests share a number, so at
			' most one assignment happens: obj(2) = p changes CustomStation2, and the other 149
			' bodies are skipped.
			If Index = 2 Then
				CustomStation2 = value
			End If
			If Index = 3 Then
				CustomStation3 = value
			End If
			If Index = 4 Then
				CustomStation4 = value
			End If
			If Index = 5 Then
				CustomStation5 = value
			End If
			If Index = 6 Then
				CustomStation6 = value
			End If
			If Index = 7 Then
				CustomStation7 = value
			End If
			If Index = 8 Then
				CustomStation8 = value
			End If
			If Index = 9 Then
				CustomStation9 = value
			End If
			If Index = 10 Then
				' Writing the same index twice keeps only the later value. Nothing checks whether
				' a stop is already set, so obj(10) = a followed by obj(10) = b leaves b.
				CustomStation10 = value
			End If
			
			If Index = 11 Then
				CustomStation11 = value
			End If
			If Index = 12 Then
				CustomStation12 = value
			End If
			If Index = 13 Then
				CustomStation13 = value
			End If
			If Index = 14 Then
				CustomStation14 = value
			End If
			If Index = 15 Then
				CustomStation15 = value
			End If
			
			If Index = 16 Then
				CustomStation16 = value
			End If
			If Index = 17 Then
				CustomStation17 = value
			End If
			If Index = 18 Then
				CustomStation18 = value
			End If
			If Index = 19 Then
				CustomStation19 = value
			End If
			If Index = 20 Then
				' The value is not compared with any other stop, so one position can be stored
				' under several indices, for example obj(20) and obj(21) both set to the same
				' point.
				CustomStation20 = value
			End If
			
			If Index = 21 Then
				CustomStation21 = value
			End If
			If Index = 22 Then
				CustomStation22 = value
			End If
			If Index = 23 Then
				CustomStation23 = value
			End If
			If Index = 24 Then
				CustomStation24 = value
			End If
			If Index = 25 Then
				CustomStation25 = value
			End If
			
			If Index = 26 Then
				CustomStation26 = value
			End If
			If Index = 27 Then
				CustomStation27 = value
			End If
			If Index = 28 Then
				CustomStation28 = value
			End If
			If Index = 29 Then
				CustomStation29 = value
			End If
			If Index = 30 Then
				CustomStation30 = value
			End If
			
			If Index = 31 Then
				CustomStation31 = value
			End If
			If Index = 32 Then
				CustomStation32 = value
			End If
			If Index = 33 Then
				CustomStation33 = value
			End If
			If Index = 34 Then
				CustomStation34 = value
			End If
			If Index = 35 Then
				CustomStation35 = value
			End If
			
			If Index = 36 Then
				CustomStation36 = value
			End If
			If Index = 37 Then
				CustomStation37 = value
			End If
			If Index = 38 Then
				CustomStation38 = value
			End If
			If Index = 39 Then
				CustomStation39 = value
			End If
			If Index = 40 Then
				CustomStation40 = value
			End If
			
			If Index = 41 Then
				CustomStation41 = value
			End If
			If Index = 42 Then
				CustomStation42 = value
			End If
			If Index = 43 Then
				CustomStation43 = value
			End If
			If Index = 44 Then
				CustomStation44 = value
			End If
			If Index = 45 Then
				CustomStation45 = value
			End If
			
			If Index = 46 Then
				CustomStation46 = value
			End If
			If Index = 47 Then
				CustomStation47 = value
			End If
			If Index = 48 Then
				CustomStation48 = value
			End If
			If Index = 49 Then
				CustomStation49 = value
			End If
			If Index = 50 Then
				' The value is stored exactly as given, with no rounding or range check. Writing
				' (0, 0, 0) is accepted, and afterwards the stop reads the same as one that was
				' never set.
				CustomStation50 = value
			End If
			
			If Index = 51 Then
				CustomStation51 = value
			End If
			If Index = 52 Then
				CustomStation52 = value
			End If
			If Index = 53 Then
				CustomStation53 = value
			End If
			If Index = 54 Then
				CustomStation54 = value
			End If
			If Index = 55 Then
				CustomStation55 = value
			End If
			
			If Index = 56 Then
				CustomStation56 = value
			End If
			If Index = 57 Then
				CustomStation57 = value
			End If
			If Index = 58 Then
				CustomStation58 = value
			End If
			If Index = 59 Then
				CustomStation59 = value
			End If
			If Index = 60 Then
				CustomStation60 = value
			End If
			
			If Index = 61 Then
				CustomStation61 = value
			End If
			If Index = 62 Then
				CustomStation62 = value
			End If
			If Index = 63 Then
				CustomStation63 = value
			End If
			If Index = 64 Then
				CustomStation64 = value
			End If
			If Index = 65 Then
				CustomStation65 = value
			End If
			
			If Index = 66 Then
				CustomStation66 = value
			End If
			If Index = 67 Then
				CustomStation67 = value
			End If
			If Index = 68 Then
				CustomStation68 = value
			End If
			If Index = 69 Then
				CustomStation69 = value
			End If
			If Index = 70 Then
				CustomStation70 = value
			End If
			
			If Index = 71 Then
				CustomStation71 = value
			End If
			If Index = 72 Then
				CustomStation72 = value
			End If
			If Index = 73 Then
				CustomStation73 = value
			End If
			If Index = 74 Then
				CustomStation74 = value
			End If
			If Index = 75 Then
				CustomStation75 = value
			End If
			
			If Index = 76 Then
				CustomStation76 = value
			End If
			If Index = 77 Then
				CustomStation77 = value
			End If
			If Index = 78 Then
				CustomStation78 = value
			End If
			If Index = 79 Then
				CustomStation79 = value
			End If
			If Index = 80 Then
				CustomStation80 = value
			End If
			
			If Index = 81 Then
				CustomStation81 = value
			End If
			If Index = 82 Then
				CustomStation82 = value
			End If
			If Index = 83 Then
				CustomStation83 = value
			End If
			If Index = 84 Then
				CustomStation84 = value
			End If
			If Index = 85 Then
				CustomStation85 = value
			End If
			
			If Index = 86 Then
				CustomStation86 = value
			End If
			If Index = 87 Then
				CustomStation87 = value
			End If
			If Index = 88 Then
				CustomStation88 = value
			End If
			If Index = 89 Then
				CustomStation89 = value
			End If
			If Index = 90 Then
				CustomStation90 = value
			End If
			
			If Index = 91 Then
				CustomStation91 = value
			End If
			If Index = 92 Then
				CustomStation92 = value
			End If
			If Index = 93 Then
				CustomStation93 = value
			End If
			If Index = 94 Then
				CustomStation94 = value
			End If
			If Index = 95 Then
				CustomStation95 = value
			End If
			
			If Index = 96 Then
				CustomStation96 = value
			End If
			If Index = 97 Then
				CustomStation97 = value
			End If
			If Index = 98 Then
				CustomStation98 = value
			End If
			If Index = 99 Then
				CustomStation99 = value
			End If
			If Index = 100 Then
				' A write to obj(100) lands here. A write to obj(150) also passes through this
				' test as a failed comparison before it reaches its own.
				CustomStation100 = value
			End If
			
			If Index = 101 Then
				CustomStation101 = value
			End If
			If Index = 102 Then
				CustomStation102 = value
			End If
			If Index = 103 Then
				CustomStation103 = value
			End If
			If Index = 104 Then
				CustomStation104 = value
			End If
			If Index = 105 Then
				CustomStation105 = value
			End If
			
			If Index = 106 Then
				CustomStation106 = value
			End If
			If Index = 107 Then
				CustomStation107 = value
			End If
			If Index = 108 Then
				CustomStation108 = value
			End If
			If Index = 109 Then
				CustomStation109 = value
			End If
			If Index = 110 Then
				CustomStation110 = value
			End If
			
			If Index = 111 Then
				CustomStation111 = value
			End If
			If Index = 112 Then
				CustomStation112 = value
			End If
			If Index = 113 Then
				CustomStation113 = value
			End If
			If Index = 114 Then
				CustomStation114 = value
			End If
			If Index = 115 Then
				CustomStation115 = value
			End If
			
			If Index = 116 Then
				CustomStation116 = value
			End If
			If Index = 117 Then
				CustomStation117 = value
			End If
			If Index = 118 Then
				CustomStation118 = value
			End If
			If Index = 119 Then
				CustomStation119 = value
			End If
			If Index = 120 Then
				CustomStation120 = value
			End If
			
			If Index = 121 Then
				CustomStation121 = value
			End If
			If Index = 122 Then
				CustomStation122 = value
			End If
			If Index = 123 Then
				CustomStation123 = value
			End If
			If Index = 124 Then
				CustomStation124 = value
			End If
			If Index = 125 Then
				CustomStation125 = value
			End If
			
			If Index = 126 Then
				CustomStation126 = value
			End If
			If Index = 127 Then
				CustomStation127 = value
			End If
			If Index = 128 Then
				CustomStation128 = value
			End If
			If Index = 129 Then
				CustomStation129 = value
			End If
			If Index = 130 Then
				' The setter keeps no count of filled stops. Any counter, such as
				' NextCustomStationIndex, has to be advanced by the caller; writing obj(130) does
				' not move it.
				CustomStation130 = value
			End If
			
			If Index = 131 Then
				CustomStation131 = value
			End If
			If Index = 132 Then
				CustomStation132 = value
			End If
			If Index = 133 Then
				CustomStation133 = value
			End If
			If Index = 134 Then
				CustomStation134 = value
			End If
			If Index = 135 Then
				CustomStation135 = value
			End If
			
			If Index = 136 Then
				CustomStation136 = value
			End If
			If Index = 137 Then
				CustomStation137 = value
			End If
			If Index = 138 Then
				CustomStation138 = value
			End If
			If Index = 139 Then
				CustomStation139 = value
			End If
			If Index = 140 Then
				CustomStation140 = value
			End If
			
			If Index = 141 Then
				CustomStation141 = value
			End If
			If Index = 142 Then
				CustomStation142 = value
			End If
			If Index = 143 Then
				CustomStation143 = value
			End If
			If Index = 144 Then
				CustomStation144 = value
			End If
			If Index = 145 Then
				CustomStation145 = value
			End If
			
			If Index = 146 Then
				CustomStation146 = value
			End If
			If Index = 147 Then
				CustomStation147 = value
			End If
			If Index = 148 Then
				CustomStation148 = value
			End If
			If Index = 149 Then
				CustomStation149 = value
			End If
			' Index 150 is the last number this setter accepts; writes to 151 or above are dropped
			' without effect.
			If Index = 150 Then
				' Writes may come in any order. Setting obj(150) before obj(1) is allowed, and
				' every stop in between keeps whatever value it had before.
				CustomStation150 = value
			End If
		End Set
	End Property
	
End Class
