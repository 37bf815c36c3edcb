Partial Friend Class WeldingSymbol
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps a color index to a screen color: 1 to 255 come from the fixed table below, 256 to 263
    ''' from the user colors in the settings file, and anything else falls to Case Else. Every
    ''' branch assigns a result, so the function never returns Color.Empty. Keep that true when
    ''' adding cases.
    ''' </summary>
    Public Function GET_COLOR2(ByVal C_NO As Integer) As System.Drawing.Color
        ' BW_MODE changes only index 1, the greys 250 to 255, the user-color fallbacks and Case
        ' Else. Every other index gives the same color in both modes.
        Select Case C_NO
            ' Case 1 and Case Else return the same two named colors under the same BW_MODE test.
            ' So an index of 1 and an unknown index such as 0 or 300 give equal Color values in
            ' either mode, and a caller cannot tell them apart by the result.
            Case 1      '白色
                ' In BW_MODE, white (index 1) is drawn as black.
                If BW_MODE = True Then
                    ' Color.Black is a named color, so it is not equal with = to the FromArgb(0,
                    ' 0, 0) that index 250 returns in BW_MODE, even though both draw the same
                    ' pixels.
                    GET_COLOR2 = Color.Black
                Else
                    ' Outside BW_MODE, indexes 1 and 255 both draw pure white. Only index 1
                    ' returns the named Color.White; index 255 returns an unnamed FromArgb value.
                    GET_COLOR2 = Color.White
                End If
            ' By RGB, indexes 2 to 7 repeat the first entry of six hue runs further down: 2
            ' matches 10, 4 matches 50, 3 matches 90, 7 matches 130, 5 matches 170 and 6 matches
            ' 210.
            Case 2      '(DOSのカラーなので調整)
                ' Indexes 1 to 7 return named System.Drawing colors, while 8 onward use FromArgb.
                ' Color equality also compares the known-color identity, so Color.Red here and
                ' FromArgb(255, 0, 0) at index 10 are not equal with = even though their RGB
                ' values match.
                GET_COLOR2 = Color.Red
            ' Color.Lime is full-intensity green (0, 255, 0), while Color.Green in System.Drawing
            ' is only (0, 128, 0). Swapping the two names here would change the drawn color and
            ' break the match with index 90.
            Case 3
                GET_COLOR2 = Color.Lime
            Case 4
                GET_COLOR2 = Color.Yellow
            Case 5
                GET_COLOR2 = Color.Blue
            Case 6
                GET_COLOR2 = Color.Magenta
            Case 7
                GET_COLOR2 = Color.Cyan
            Case 8
                ' The two greys 8 and 9 are not darkened in BW_MODE, unlike 250 to 255.
                GET_COLOR2 = Color.FromArgb(128, 128, 128)
            ' With 8 at 128 and 9 at 192, the two fixed greys fall between the normal-mode ramp
            ' values of 250 to 255: 128 lies between 91 and 132, and 192 between 173 and 214.
            Case 9
                GET_COLOR2 = Color.FromArgb(192, 192, 192)
            ' Most of 10 to 249 follow one layout. Each run of ten indexes is one hue: 10 is red,
            ' 50 yellow, 90 green, 130 cyan, 170 blue and 210 magenta. Within a run, the even
            ' indexes step the strongest channel down as 255, 204, 153, 127 and 76. Each odd index
            ' is the paler partner of the even index before it.
            Case 10
                ' The even entries at full strength walk round the color wheel. 10, 20, 30, 40 and
                ' 50 are (255, 0, 0), (255, 63, 0), (255, 127, 0), (255, 191, 0) and (255, 255,
                ' 0); after that the first channel falls 191, 127, 63 to reach (0, 255, 0) at 90.
                ' The 24 runs of ten from 10 to 249 sit about 15 degrees of hue apart.
                GET_COLOR2 = Color.FromArgb(255, 0, 0)
            ' The paler partner moves each channel about halfway toward the strongest one. For
            ' example, 20 (255, 63, 0) gives 21 (255, 159, 127), since 63 + (255 - 63) / 2 = 159
            ' and 0 + 255 / 2 rounds down to 127.
            Case 11
                GET_COLOR2 = Color.FromArgb(255, 127, 127)
            ' Same rule at the 204 step: 12 (204, 0, 0) gives 13 (204, 102, 102), and at the 153
            ' step 14 gives 15 (153, 76, 76).
            Case 12
                ' In the darker even entries, the lit channels are scaled roughly in proportion to
                ' the strongest one. In this red run the other two channels stay zero, so only the
                ' first changes: 255, 204, 153, 127, 76.
                GET_COLOR2 = Color.FromArgb(204, 0, 0)
            Case 13
                GET_COLOR2 = Color.FromArgb(204, 102, 102)
            Case 14
                GET_COLOR2 = Color.FromArgb(153, 0, 0)
            Case 15
                GET_COLOR2 = Color.FromArgb(153, 76, 76)
            ' The five shade levels are 100, 80, 60, 50 and 30 percent of 255, with fractions
            ' dropped. So 255 × 0.5 = 127.5 gives 127 here, and 255 × 0.3 = 76.5 gives 76 at index
            ' 18.
            Case 16
                GET_COLOR2 = Color.FromArgb(127, 0, 0)
            ' Pale partner at the 127 level: 127 / 2 = 63.5 is dropped to 63 for both weaker
            ' channels. At the 76 level, index 19 gets 76 / 2 = 38 the same way.
            Case 17
                GET_COLOR2 = Color.FromArgb(127, 63, 63)
            Case 18
                GET_COLOR2 = Color.FromArgb(76, 0, 0)
            Case 19
                GET_COLOR2 = Color.FromArgb(76, 38, 38)
            ' Run 20 is the first run with a second channel lit. Its 63 shrinks with the first
            ' channel in the darker steps: 63 × 153 / 255 = 37.8 gives the 38 of index 24, and 63
            ' × 76 / 255 = 18.8 gives the 19 of index 28.
            Case 20
                GET_COLOR2 = Color.FromArgb(255, 63, 0)
            Case 21
                GET_COLOR2 = Color.FromArgb(255, 159, 127)
            Case 22
                GET_COLOR2 = Color.FromArgb(204, 51, 0)
            ' For the paler partner of 22 (204, 51, 0), green becomes 51 + (204 − 51) / 2 = 127.5,
            ' kept as 127, and blue becomes 204 / 2 = 102.
            Case 23
                GET_COLOR2 = Color.FromArgb(204, 127, 102)
            Case 24
                GET_COLOR2 = Color.FromArgb(153, 38, 0)
            Case 25
                GET_COLOR2 = Color.FromArgb(153, 95, 76)
            Case 26
                GET_COLOR2 = Color.FromArgb(127, 31, 0)
            Case 27
                GET_COLOR2 = Color.FromArgb(127, 79, 63)
            Case 28
                GET_COLOR2 = Color.FromArgb(76, 19, 0)
            Case 29
                GET_COLOR2 = Color.FromArgb(76, 47, 38)
            ' The second channel of run 30 scales the same way: 127 × 204 / 255 = 101.6 gives the
            ' 102 of index 32, and 127 × 153 / 255 = 76.2 gives the 76 of index 34.
            Case 30
                GET_COLOR2 = Color.FromArgb(255, 127, 0)
            Case 31
                GET_COLOR2 = Color.FromArgb(255, 191, 127)
            Case 32
                GET_COLOR2 = Color.FromArgb(204, 102, 0)
            Case 33
                GET_COLOR2 = Color.FromArgb(204, 153, 102)
            Case 34
                GET_COLOR2 = Color.FromArgb(153, 76, 0)
            Case 35
                GET_COLOR2 = Color.FromArgb(153, 114, 76)
            Case 36
                GET_COLOR2 = Color.FromArgb(123, 67, 0)
            Case 37
                GET_COLOR2 = Color.FromArgb(127, 95, 63)
            Case 38
                GET_COLOR2 = Color.FromArgb(76, 38, 0)
            Case 39
                GET_COLOR2 = Color.FromArgb(76, 57, 38)
            ' Run 40 puts its second channel at 191, which is 255 × 0.75 = 191.25 with the
            ' fraction dropped. That places it one step before pure yellow at 50.
            Case 40
                GET_COLOR2 = Color.FromArgb(255, 191, 0)
            Case 41
                GET_COLOR2 = Color.FromArgb(255, 223, 127)
            Case 42
                GET_COLOR2 = Color.FromArgb(204, 153, 0)
            Case 43
                GET_COLOR2 = Color.FromArgb(204, 178, 102)
            Case 44
                GET_COLOR2 = Color.FromArgb(153, 114, 0)
            ' For the paler partner of 44 (153, 114, 0), green becomes 114 + (153 − 114) / 2 =
            ' 133.5, kept as 133, and blue becomes 153 / 2 = 76.5, kept as 76.
            Case 45
                GET_COLOR2 = Color.FromArgb(153, 133, 76)
            Case 46
                GET_COLOR2 = Color.FromArgb(127, 95, 0)
            Case 47
                GET_COLOR2 = Color.FromArgb(127, 111, 63)
            Case 48
                GET_COLOR2 = Color.FromArgb(76, 57, 0)
            Case 49
                GET_COLOR2 = Color.FromArgb(76, 66, 38)
            ' At 50 both red and green are at full strength, so the darker steps scale both alike
            ' and the pale partners raise only blue. For example, 51 is (255, 255, 127) and 53 is
            ' (204, 204, 102).
            Case 50
                GET_COLOR2 = Color.FromArgb(255, 255, 0)
            Case 51
                GET_COLOR2 = Color.FromArgb(255, 255, 127)
            Case 52
                GET_COLOR2 = Color.FromArgb(204, 204, 0)
            Case 53
                GET_COLOR2 = Color.FromArgb(204, 204, 102)
            Case 54
                GET_COLOR2 = Color.FromArgb(153, 153, 0)
            Case 55
                GET_COLOR2 = Color.FromArgb(153, 153, 76)
            Case 56
                GET_COLOR2 = Color.FromArgb(127, 127, 0)
            Case 57
                GET_COLOR2 = Color.FromArgb(127, 127, 63)
            Case 58
                GET_COLOR2 = Color.FromArgb(76, 76, 0)
            Case 59
                GET_COLOR2 = Color.FromArgb(76, 76, 39)
            ' Runs 60 to 80 mirror runs 40 to 20 with red and green swapped, since green is now
            ' the strongest channel. For example, 60 (191, 255, 0) pairs with 40 (255, 191, 0),
            ' and 64 (114, 153, 0) pairs with 44 (153, 114, 0).
            Case 60
                GET_COLOR2 = Color.FromArgb(191, 255, 0)
            Case 61
                GET_COLOR2 = Color.FromArgb(223, 255, 127)
            Case 62
                GET_COLOR2 = Color.FromArgb(153, 204, 0)
            Case 63
                GET_COLOR2 = Color.FromArgb(178, 204, 102)
            Case 64
                GET_COLOR2 = Color.FromArgb(114, 153, 0)
            Case 65
                GET_COLOR2 = Color.FromArgb(133, 153, 76)
            Case 66
                GET_COLOR2 = Color.FromArgb(95, 127, 0)
            Case 67
                GET_COLOR2 = Color.FromArgb(111, 127, 63)
            Case 68
                GET_COLOR2 = Color.FromArgb(57, 76, 0)
            Case 69
                GET_COLOR2 = Color.FromArgb(66, 76, 19)
            ' Run 70 mirrors run 30 the same way: 70 is (127, 255, 0) against (255, 127, 0), and
            ' 72 is (102, 204, 0) against (204, 102, 0).
            Case 70
                GET_COLOR2 = Color.FromArgb(127, 255, 0)
            Case 71
                GET_COLOR2 = Color.FromArgb(191, 255, 127)
            Case 72
                GET_COLOR2 = Color.FromArgb(102, 204, 0)
            Case 73
                GET_COLOR2 = Color.FromArgb(153, 204, 102)
            Case 74
                GET_COLOR2 = Color.FromArgb(76, 153, 0)
            Case 75
                GET_COLOR2 = Color.FromArgb(114, 153, 76)
            Case 76
                GET_COLOR2 = Color.FromArgb(63, 127, 0)
            Case 77
                GET_COLOR2 = Color.FromArgb(95, 127, 63)
            Case 78
                GET_COLOR2 = Color.FromArgb(38, 76, 0)
            Case 79
                GET_COLOR2 = Color.FromArgb(57, 76, 38)
            ' Run 80 mirrors run 20: 80 is (63, 255, 0) against (255, 63, 0), and 82 is (51, 204,
            ' 0) against (204, 51, 0).
            Case 80
                GET_COLOR2 = Color.FromArgb(63, 255, 0)
            Case 81
                GET_COLOR2 = Color.FromArgb(159, 255, 127)
            Case 82
                GET_COLOR2 = Color.FromArgb(51, 204, 0)
            Case 83
                GET_COLOR2 = Color.FromArgb(127, 204, 102)
            Case 84
                GET_COLOR2 = Color.FromArgb(38, 153, 0)
            Case 85
                GET_COLOR2 = Color.FromArgb(95, 153, 76)
            Case 86
                GET_COLOR2 = Color.FromArgb(31, 127, 0)
            Case 87
                GET_COLOR2 = Color.FromArgb(79, 127, 63)
            Case 88
                GET_COLOR2 = Color.FromArgb(19, 76, 0)
            Case 89
                GET_COLOR2 = Color.FromArgb(47, 76, 38)
            ' After pure green at 90, blue rises 63, 127 and 191 at 100, 110 and 120, reaching
            ' cyan at 130. Green then falls 191, 127 and 63 at 140, 150 and 160, reaching blue at
            ' 170. Each run keeps the same five shade levels and pale partners as the red runs.
            Case 90
                GET_COLOR2 = Color.FromArgb(0, 255, 0)
            Case 91
                GET_COLOR2 = Color.FromArgb(127, 255, 127)
            Case 92
                GET_COLOR2 = Color.FromArgb(0, 204, 0)
            Case 93
                GET_COLOR2 = Color.FromArgb(102, 204, 102)
            Case 94
                GET_COLOR2 = Color.FromArgb(0, 153, 0)
            Case 95
                GET_COLOR2 = Color.FromArgb(76, 153, 76)
            Case 96
                GET_COLOR2 = Color.FromArgb(0, 127, 0)
            Case 97
                GET_COLOR2 = Color.FromArgb(63, 127, 63)
            Case 98
                GET_COLOR2 = Color.FromArgb(0, 76, 0)
            Case 99
                GET_COLOR2 = Color.FromArgb(38, 76, 38)
            Case 100
                GET_COLOR2 = Color.FromArgb(0, 255, 63)
            Case 101
                GET_COLOR2 = Color.FromArgb(127, 255, 159)
            Case 102
                GET_COLOR2 = Color.FromArgb(0, 204, 51)
            Case 103
                GET_COLOR2 = Color.FromArgb(102, 204, 127)
            Case 104
                GET_COLOR2 = Color.FromArgb(0, 153, 38)
            Case 105
                GET_COLOR2 = Color.FromArgb(76, 153, 95)
            Case 106
                GET_COLOR2 = Color.FromArgb(0, 127, 31)
            Case 107
                GET_COLOR2 = Color.FromArgb(63, 127, 79)
            Case 108
                GET_COLOR2 = Color.FromArgb(0, 76, 19)
            Case 109
                GET_COLOR2 = Color.FromArgb(38, 76, 47)
            Case 110
                GET_COLOR2 = Color.FromArgb(0, 255, 127)
            Case 111
                GET_COLOR2 = Color.FromArgb(127, 255, 191)
            Case 112
                GET_COLOR2 = Color.FromArgb(0, 204, 102)
            Case 113
                GET_COLOR2 = Color.FromArgb(102, 204, 153)
            Case 114
                GET_COLOR2 = Color.FromArgb(0, 153, 76)
            Case 115
                GET_COLOR2 = Color.FromArgb(76, 153, 114)
            Case 116
                GET_COLOR2 = Color.FromArgb(0, 127, 63)
            Case 117
                GET_COLOR2 = Color.FromArgb(63, 127, 95)
            Case 118
                GET_COLOR2 = Color.FromArgb(0, 76, 38)
            Case 119
                GET_COLOR2 = Color.FromArgb(38, 76, 57)
            Case 120
                GET_COLOR2 = Color.FromArgb(0, 255, 191)
            Case 121
                GET_COLOR2 = Color.FromArgb(127, 255, 223)
            Case 122
                GET_COLOR2 = Color.FromArgb(0, 204, 153)
            Case 123
                GET_COLOR2 = Color.FromArgb(102, 204, 178)
            Case 124
                GET_COLOR2 = Color.FromArgb(0, 153, 114)
            Case 125
                GET_COLOR2 = Color.FromArgb(76, 153, 133)
            Case 126
                GET_COLOR2 = Color.FromArgb(0, 127, 95)
            Case 127
                GET_COLOR2 = Color.FromArgb(63, 127, 111)
            Case 128
                GET_COLOR2 = Color.FromArgb(0, 76, 57)
            Case 129
                GET_COLOR2 = Color.FromArgb(38, 76, 66)
            ' 130 is cyan, 180 degrees from red. Its pale partner 131 (127, 255, 255) raises only
            ' red, and 133 (102, 204, 204) does the same at the 204 level.
            Case 130
                GET_COLOR2 = Color.FromArgb(0, 255, 255)
            Case 131
                GET_COLOR2 = Color.FromArgb(127, 255, 255)
            Case 132
                GET_COLOR2 = Color.FromArgb(0, 204, 204)
            Case 133
                GET_COLOR2 = Color.FromArgb(102, 204, 204)
            Case 134
                GET_COLOR2 = Color.FromArgb(0, 153, 153)
            Case 135
                GET_COLOR2 = Color.FromArgb(76, 153, 153)
            ' An entry from 10 to 249 can be found by hand. The tens give the run, with a hue of
            ' about 15 × (C_NO \ 10 − 1) degrees. The last digit gives the level: 0 or 1 for 255,
            ' 2 or 3 for 204, 4 or 5 for 153, 6 or 7 for 127, 8 or 9 for 76, with odd digits
            ' meaning pale. For 137: run 130 is cyan at 180 degrees, level 127, pale, so (63, 127,
            ' 127).
            Case 136
                GET_COLOR2 = Color.FromArgb(0, 127, 127)
            Case 137
                GET_COLOR2 = Color.FromArgb(63, 127, 127)
            Case 138
                GET_COLOR2 = Color.FromArgb(0, 76, 76)
            Case 139
                GET_COLOR2 = Color.FromArgb(38, 76, 76)
            Case 140
                GET_COLOR2 = Color.FromArgb(0, 191, 255)
            Case 141
                GET_COLOR2 = Color.FromArgb(127, 223, 255)
            Case 142
                GET_COLOR2 = Color.FromArgb(0, 153, 204)
            Case 143
                GET_COLOR2 = Color.FromArgb(102, 178, 204)
            Case 144
                GET_COLOR2 = Color.FromArgb(0, 114, 153)
            Case 145
                GET_COLOR2 = Color.FromArgb(76, 133, 153)
            Case 146
                GET_COLOR2 = Color.FromArgb(0, 95, 127)
            Case 147
                GET_COLOR2 = Color.FromArgb(63, 111, 127)
            Case 148
                GET_COLOR2 = Color.FromArgb(0, 57, 76)
            Case 149
                GET_COLOR2 = Color.FromArgb(38, 66, 76)
            Case 150
                GET_COLOR2 = Color.FromArgb(0, 127, 255)
            Case 151
                GET_COLOR2 = Color.FromArgb(127, 191, 255)
            ' For the paler partner of 152 (0, 102, 204), red becomes 0 + 204 / 2 = 102 and green
            ' becomes 102 + (204 − 102) / 2 = 153, which gives 153 (102, 153, 204).
            Case 152
                GET_COLOR2 = Color.FromArgb(0, 102, 204)
            Case 153
                GET_COLOR2 = Color.FromArgb(102, 153, 204)
            Case 154
                GET_COLOR2 = Color.FromArgb(0, 76, 153)
            Case 155
                GET_COLOR2 = Color.FromArgb(76, 114, 153)
            Case 156
                GET_COLOR2 = Color.FromArgb(0, 63, 127)
            Case 157
                GET_COLOR2 = Color.FromArgb(63, 95, 127)
            Case 158
                GET_COLOR2 = Color.FromArgb(0, 38, 76)
            Case 159
                GET_COLOR2 = Color.FromArgb(38, 57, 76)
            Case 160
                GET_COLOR2 = Color.FromArgb(0, 63, 255)
            Case 161
                GET_COLOR2 = Color.FromArgb(127, 159, 255)
            Case 162
                GET_COLOR2 = Color.FromArgb(0, 51, 204)
            Case 163
                GET_COLOR2 = Color.FromArgb(102, 127, 204)
            Case 164
                GET_COLOR2 = Color.FromArgb(0, 38, 153)
            Case 165
                GET_COLOR2 = Color.FromArgb(76, 95, 153)
            Case 166
                GET_COLOR2 = Color.FromArgb(0, 31, 127)
            Case 167
                GET_COLOR2 = Color.FromArgb(63, 79, 127)
            Case 168
                GET_COLOR2 = Color.FromArgb(0, 19, 76)
            Case 169
                GET_COLOR2 = Color.FromArgb(38, 47, 76)
            ' From blue at 170, red rises again: 190 is (127, 0, 255), 200 is (191, 0, 255), and
            ' 210 is magenta. Blue then falls 191, 127 and 63 at 220, 230 and 240, closing the
            ' circle next to red at 10.
            Case 170
                GET_COLOR2 = Color.FromArgb(0, 0, 255)
            Case 171
                GET_COLOR2 = Color.FromArgb(127, 127, 255)
            Case 172
                GET_COLOR2 = Color.FromArgb(0, 0, 204)
            Case 173
                GET_COLOR2 = Color.FromArgb(102, 102, 204)
            Case 174
                GET_COLOR2 = Color.FromArgb(0, 0, 153)
            Case 175
                GET_COLOR2 = Color.FromArgb(76, 76, 153)
            Case 176
                GET_COLOR2 = Color.FromArgb(0, 0, 127)
            Case 177
                GET_COLOR2 = Color.FromArgb(63, 63, 127)
            Case 178
                GET_COLOR2 = Color.FromArgb(0, 0, 76)
            Case 179
                GET_COLOR2 = Color.FromArgb(38, 38, 76)
            Case 180
                GET_COLOR2 = Color.FromArgb(60, 0, 255)
            Case 181
                GET_COLOR2 = Color.FromArgb(159, 127, 255)
            Case 182
                GET_COLOR2 = Color.FromArgb(51, 0, 204)
            Case 183
                GET_COLOR2 = Color.FromArgb(127, 102, 204)
            Case 184
                GET_COLOR2 = Color.FromArgb(38, 0, 153)
            Case 185
                GET_COLOR2 = Color.FromArgb(95, 76, 153)
            Case 186
                GET_COLOR2 = Color.FromArgb(31, 0, 127)
            Case 187
                GET_COLOR2 = Color.FromArgb(79, 63, 127)
            Case 188
                GET_COLOR2 = Color.FromArgb(19, 0, 76)
            Case 189
                GET_COLOR2 = Color.FromArgb(47, 38, 76)
            Case 190
                GET_COLOR2 = Color.FromArgb(127, 0, 255)
            Case 191
                GET_COLOR2 = Color.FromArgb(191, 127, 255)
            Case 192
                GET_COLOR2 = Color.FromArgb(102, 0, 204)
            Case 193
                GET_COLOR2 = Color.FromArgb(153, 102, 204)
            Case 194
                GET_COLOR2 = Color.FromArgb(76, 0, 153)
            Case 195
                GET_COLOR2 = Color.FromArgb(114, 76, 153)
            Case 196
                GET_COLOR2 = Color.FromArgb(63, 0, 127)
            Case 197
                GET_COLOR2 = Color.FromArgb(95, 63, 127)
            Case 198
                GET_COLOR2 = Color.FromArgb(38, 0, 76)
            Case 199
                GET_COLOR2 = Color.FromArgb(57, 38, 76)
            Case 200
                GET_COLOR2 = Color.FromArgb(191, 0, 255)
            Case 201
                GET_COLOR2 = Color.FromArgb(223, 127, 255)
            Case 202
                GET_COLOR2 = Color.FromArgb(153, 0, 204)
            Case 203
                GET_COLOR2 = Color.FromArgb(178, 102, 204)
            Case 204
                GET_COLOR2 = Color.FromArgb(114, 0, 153)
            Case 205
                GET_COLOR2 = Color.FromArgb(133, 76, 153)
            Case 206
                GET_COLOR2 = Color.FromArgb(95, 0, 127)
            Case 207
                GET_COLOR2 = Color.FromArgb(111, 63, 127)
            Case 208
                GET_COLOR2 = Color.FromArgb(57, 0, 76)
            Case 209
                GET_COLOR2 = Color.FromArgb(66, 38, 76)
            ' Magenta sits at 300 degrees by the run rule, since 210 \ 10 − 1 = 20 runs of 15
            ' degrees each.
            Case 210
                GET_COLOR2 = Color.FromArgb(255, 0, 255)
            Case 211
                GET_COLOR2 = Color.FromArgb(255, 127, 255)
            Case 212
                GET_COLOR2 = Color.FromArgb(204, 0, 204)
            Case 213
                GET_COLOR2 = Color.FromArgb(204, 102, 204)
            Case 214
                GET_COLOR2 = Color.FromArgb(153, 0, 105)
            Case 215
                GET_COLOR2 = Color.FromArgb(153, 76, 153)
            Case 216
                GET_COLOR2 = Color.FromArgb(127, 0, 127)
            Case 217
                GET_COLOR2 = Color.FromArgb(127, 63, 127)
            Case 218
                GET_COLOR2 = Color.FromArgb(76, 0, 76)
            Case 219
                GET_COLOR2 = Color.FromArgb(76, 38, 76)
            Case 220
                GET_COLOR2 = Color.FromArgb(255, 0, 191)
            Case 221
                GET_COLOR2 = Color.FromArgb(255, 127, 223)
            Case 222
                GET_COLOR2 = Color.FromArgb(204, 0, 153)
            Case 223
                GET_COLOR2 = Color.FromArgb(204, 102, 178)
            Case 224
                GET_COLOR2 = Color.FromArgb(153, 0, 114)
            Case 225
                GET_COLOR2 = Color.FromArgb(153, 76, 113)
            Case 226
                GET_COLOR2 = Color.FromArgb(127, 0, 95)
            Case 227
                GET_COLOR2 = Color.FromArgb(127, 63, 111)
            Case 228
                GET_COLOR2 = Color.FromArgb(76, 0, 57)
            Case 229
                GET_COLOR2 = Color.FromArgb(76, 38, 66)
            Case 230
                GET_COLOR2 = Color.FromArgb(255, 0, 127)
            Case 231
                GET_COLOR2 = Color.FromArgb(255, 127, 191)
            Case 232
                GET_COLOR2 = Color.FromArgb(204, 0, 102)
            Case 233
                GET_COLOR2 = Color.FromArgb(204, 102, 153)
            Case 234
                GET_COLOR2 = Color.FromArgb(153, 0, 76)
            Case 235
                GET_COLOR2 = Color.FromArgb(153, 76, 114)
            Case 236
                GET_COLOR2 = Color.FromArgb(127, 0, 63)
            Case 237
                GET_COLOR2 = Color.FromArgb(127, 63, 95)
            Case 238
                GET_COLOR2 = Color.FromArgb(76, 0, 38)
            Case 239
                GET_COLOR2 = Color.FromArgb(76, 38, 57)
            ' Run 240 is the last hue run, at 345 degrees. One more 15-degree step would return to
            ' red, but index 250 starts the grey ramp instead.
            Case 240
                GET_COLOR2 = Color.FromArgb(255, 0, 63)
            Case 241
                GET_COLOR2 = Color.FromArgb(255, 127, 159)
            Case 242
                GET_COLOR2 = Color.FromArgb(204, 0, 51)
            Case 243
                GET_COLOR2 = Color.FromArgb(204, 102, 127)
            Case 244
                GET_COLOR2 = Color.FromArgb(153, 0, 38)
            Case 245
                GET_COLOR2 = Color.FromArgb(153, 76, 95)
            Case 246
                GET_COLOR2 = Color.FromArgb(127, 0, 31)
            Case 247
                GET_COLOR2 = Color.FromArgb(127, 63, 79)
            Case 248
                GET_COLOR2 = Color.FromArgb(76, 0, 19)
            Case 249
                GET_COLOR2 = Color.FromArgb(76, 38, 47)
            ' Indexes 250 to 255 are a grey ramp. In BW_MODE each shade is replaced by a darker
            ' one: 51 becomes 0, 91 becomes 45, 132 becomes 91, 173 becomes 137 and 214 becomes
            ' 183.
            Case 250
                ' Outside BW_MODE the ramp is evenly spaced. 51 is 255 / 5, and each later shade
                ' adds (255 − 51) / 5 = 40.8 with the fraction dropped, giving 91, 132, 173, 214
                ' and then 255.
                If BW_MODE = True Then
                    GET_COLOR2 = Color.FromArgb(0, 0, 0)
                Else
                    GET_COLOR2 = Color.FromArgb(51, 51, 51)
                End If
            Case 251
                ' The BW_MODE shades are not one fixed offset from the normal ones. The gap
                ' shrinks by 5 per index: 51, 46, 41, 36 and 31 from 250 to 254, then 76 at 255.
                ' The BW value of 252 equals the normal value of 251, so each pair has to be
                ' edited on its own.
                If BW_MODE = True Then
                    GET_COLOR2 = Color.FromArgb(45, 45, 45)
                Else
                    GET_COLOR2 = Color.FromArgb(91, 91, 91)
                End If
            Case 252
                If BW_MODE = True Then
                    GET_COLOR2 = Color.FromArgb(91, 91, 91)
                Else
                    GET_COLOR2 = Color.FromArgb(132, 132, 132)
                End If
            Case 253
                If BW_MODE = True Then
                    GET_COLOR2 = Color.FromArgb(137, 137, 137)
                Else
                    GET_COLOR2 = Color.FromArgb(173, 173, 173)
                End If
            Case 254
                If BW_MODE = True Then
                    GET_COLOR2 = Color.FromArgb(183, 183, 183)
                Else
                    GET_COLOR2 = Color.FromArgb(214, 214, 214)
                End If
            ' Outside BW_MODE index 255 is plain white. In BW_MODE it becomes grey 179, so no
            ' index from 250 to 255 is white in that mode. 179 is also a little darker than the
            ' 183 given for 254.
            Case 255
                If BW_MODE = True Then
                    GET_COLOR2 = Color.FromArgb(179, 179, 179)
                Else
                    GET_COLOR2 = Color.FromArgb(255, 255, 255)
                End If

            ' Each of the eight user cases calls GetINIString before its Try. So an exception from
            ' that call, unlike a malformed value, is not caught here and passes out of
            ' GET_COLOR2.
            Case 256        'ユーザー定義（1から8）
                ' The setting is read again on every call for this index; nothing is cached here,
                ' so an edit to the file shows up on the next call. Indexes 256 to 263 read keys
                ' Color1 to Color8 of section UserColor in G_COLOR_INI, with an empty string as
                ' the default.
                Dim info As String = GetINIString("UserColor", "Color1", G_COLOR_INI, "")
                ' An empty value gets the same color as Case Else: black in BW_MODE, white
                ' otherwise.
                If info = "" Then
                    ' In Visual Basic, comparing Nothing with "" by = yields True. So a Nothing
                    ' result from the lookup also takes this branch and never reaches Split.
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    ' The expected value is three numbers, red, green and blue, split on single
                    ' spaces. For example, "255 128 0" gives (255, 128, 0). Two spaces in a row,
                    ' or a leading space, produce an empty element that CInt rejects. Tabs or
                    ' commas leave the whole text in one element.
                    Dim info2() As String = info.Split(" "c)
                    ' Every parse failure lands in the Catch below: fewer than three parts (index
                    ' out of range), a non-numeric part (CInt), or a number outside 0 to 255
                    ' (FromArgb). Parts after the third are ignored.
                    Try
                        ' CInt parses with the current culture and rounds rather than truncates,
                        ' so "12.6" gives 13, and a value like "127.5" rounds to the even number
                        ' 128.
                        Dim R1 As Integer = CInt(info2(0))
                        ' With a single number such as "200", the array has one element. This read
                        ' then throws, and the fallback color is used even though R1 parsed.
                        Dim G1 As Integer = CInt(info2(1))
                        ' A trailing space, as in "255 128 0 ", adds an empty fourth element,
                        ' which is harmless because only three elements are read. After only two
                        ' numbers, as in "10 20 ", the empty element lands here and CInt fails.
                        Dim B1 As Integer = CInt(info2(2))
                        ' FromArgb with three arguments gives alpha 255, so user colors are always
                        ' fully opaque.
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        ' A malformed entry gets the same color as an empty one. Nothing is
                        ' reported, so a typo in the file shows only as a white (or black) line.
                        If BW_MODE = True Then
                            ' BW_MODE chooses only the fallback. A value that parses is returned
                            ' unchanged in both modes, so user colors are never swapped or
                            ' darkened the way indexes 1 and 250 to 255 are.
                            GET_COLOR2 = Color.Black
                        Else
                            ' A file entry of "255 255 255" draws the same as this fallback but
                            ' returns an unnamed color. Comparing the result with Color.White by =
                            ' therefore separates a parsed white from a fallback.
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color2.
            Case 257
                ' Index n from 256 to 263 reads key Color(n − 255), so 257 gives Color2 and 263
                ' gives Color8.
                Dim info As String = GetINIString("UserColor", "Color2", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    ' Values above 255, such as "300 0 0", pass CInt but fail in FromArgb. No
                    ' channel is clamped into range; the whole color falls back instead.
                    Dim info2() As String = info.Split(" "c)
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        ' Assigning to GET_COLOR2 sets the return value without leaving the
                        ' function. Control then leaves the Try and the Select and reaches End
                        ' Function with that value.
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color3.
            Case 258
                Dim info As String = GetINIString("UserColor", "Color3", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    ' Split with one separator character always returns at least one element, so
                    ' info2(0) exists here. Only the reads of the second and third elements can
                    ' run past the end.
                    Dim info2() As String = info.Split(" "c)
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color4.
            Case 259
                Dim info As String = GetINIString("UserColor", "Color4", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    Dim info2() As String = info.Split(" "c)
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color5.
            Case 260
                Dim info As String = GetINIString("UserColor", "Color5", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    Dim info2() As String = info.Split(" "c)
                    ' Each case declares its own info, info2 and R1 to B1. A Dim inside a Case
                    ' block is scoped to that block, so the eight sets of names do not clash.
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color6.
            Case 261
                Dim info As String = GetINIString("UserColor", "Color6", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    Dim info2() As String = info.Split(" "c)
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color7.
            Case 262
                ' The eight user cases differ only in the key string. A change to parsing or
                ' fallback must be made in all eight to keep them alike.
                Dim info As String = GetINIString("UserColor", "Color7", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    Dim info2() As String = info.Split(" "c)
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If
            ' Same parsing and fallbacks as index 256, reading key Color8. Index 263 is the last
            ' user color; 264 and above go to Case Else.
            Case 263
                Dim info As String = GetINIString("UserColor", "Color8", G_COLOR_INI, "")
                If info = "" Then
                    If BW_MODE = True Then
                        GET_COLOR2 = Color.Black
                    Else
                        GET_COLOR2 = Color.White
                    End If
                Else
                    Dim info2() As String = info.Split(" "c)
                    Try
                        Dim R1 As Integer = CInt(info2(0))
                        Dim G1 As Integer = CInt(info2(1))
                        Dim B1 As Integer = CInt(info2(2))
                        GET_COLOR2 = Color.FromArgb(R1, G1, B1)
                    Catch ex As Exception
                        If BW_MODE = True Then
                            GET_COLOR2 = Color.Black
                        Else
                            GET_COLOR2 = Color.White
                        End If
                    End Try
                End If

            Case Else            '白色
                ' This also covers 0, negative indexes and anything above 263, so an out-of-range
                ' index is drawn, not rejected.
                If BW_MODE = True Then
                    ' This branch and the empty or malformed user-color branches return the same
                    ' value. An index outside 1 to 263 and a missing user color therefore draw
                    ' identically.
                    GET_COLOR2 = Color.Black
                Else
                    GET_COLOR2 = Color.White
                End If
        End Select
    End Function


End Class
