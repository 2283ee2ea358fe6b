''' <summary>
''' Turns a string into a Base64-shaped text and back. Each three input characters become four
''' output characters, and every output character is looked up in a table row chosen by the group's
''' position, so the same input characters can encode differently in different groups. Both Encode
''' and Decode call InitMaps first to fill five module-level tables. Encode splits each character
''' code into bit fields and uses them as table positions. Decode searches the same rows for each
''' received character and rebuilds codes from the positions it finds, with code 61 in the third or
''' fourth place of a group marking padding.
''' </summary>
Module Base64Codec
    ''' <summary>
    ''' Seven rows, one for each group 0 to 6. Position p holds the character code for bits 2 to 6
    ''' of a group's first input code, where p is (code And 124) / 4 minus 8. So p runs from 0 to 23
    ''' for codes whose bits 2 to 6 come to at least 32.
    ''' </summary>
    Private firstCharMap(6, 23) As Integer
    ''' <summary>
    ''' Six rows, for groups 0 to 5. The position is (first code And 3) * 6 plus (second code And
    ''' 112) / 16 minus 2. This packs the first code's low two bits and the second code's bits 4 to
    ''' 6 into 24 positions.
    ''' </summary>
    Private secondCharMap(5, 23) As Integer
    ''' <summary>
    ''' Six rows, for groups 0 to 5. The position is (second code And 15) * 2 plus bit 6 of the
    ''' third code, which gives 32 positions.
    ''' </summary>
    Private thirdCharMap(5, 31) As Integer
    ''' <summary>
    ''' Replaces thirdCharMap when group 1 or 2 has a second input character but no third. The row
    ''' is group minus 1 and the position is the second code's low four bits.
    ''' </summary>
    Private thirdCharPadMap(1, 15) As Integer
    ''' <summary>
    ''' Six rows, for groups 0 to 5. Encode indexes it with (third code And 63) minus 32, so it
    ''' writes only positions 0 to 31. Decode searches all 64 positions of the row.
    ''' </summary>
    Private fourthCharMap(5, 63) As Integer

    ''' <summary>
    ''' Every entry starts at zero until this runs, so any table read before InitMaps would match or
    ''' emit code 0. Encode and Decode each call it before touching a table, which means a caller
    ''' needs no set-up call of its own.
    ''' </summary>
    Private Sub InitMaps()
        'Valid Base64 characters are Asc()s 43, 47, 48 - 57, 65 - 90 and 97 - 122

        'First character of each group, by group position
        '-----------------------------------------------------------------
        firstCharMap(0, 0) = 57 : firstCharMap(0, 1) = 56 : firstCharMap(0, 2) = 47 : firstCharMap(0, 3) = 43 : firstCharMap(0, 4) = 53 : firstCharMap(0, 5) = 52 : firstCharMap(0, 6) = 55 : firstCharMap(0, 7) = 54
        firstCharMap(0, 8) = 108 : firstCharMap(0, 9) = 107 : firstCharMap(0, 10) = 110 : firstCharMap(0, 11) = 109 : firstCharMap(0, 12) = 104 : firstCharMap(0, 13) = 103 : firstCharMap(0, 14) = 106 : firstCharMap(0, 15) = 105
        firstCharMap(0, 16) = 116 : firstCharMap(0, 17) = 115 : firstCharMap(0, 18) = 118 : firstCharMap(0, 19) = 117 : firstCharMap(0, 20) = 112 : firstCharMap(0, 21) = 111 : firstCharMap(0, 22) = 114 : firstCharMap(0, 23) = 113

        firstCharMap(1, 0) = 89 : firstCharMap(1, 1) = 90 : firstCharMap(1, 2) = 97 : firstCharMap(1, 3) = 98 : firstCharMap(1, 4) = 99 : firstCharMap(1, 5) = 100 : firstCharMap(1, 6) = 101 : firstCharMap(1, 7) = 102
        firstCharMap(1, 8) = 65 : firstCharMap(1, 9) = 66 : firstCharMap(1, 10) = 67 : firstCharMap(1, 11) = 68 : firstCharMap(1, 12) = 69 : firstCharMap(1, 13) = 70 : firstCharMap(1, 14) = 71 : firstCharMap(1, 15) = 72
        firstCharMap(1, 16) = 73 : firstCharMap(1, 17) = 74 : firstCharMap(1, 18) = 75 : firstCharMap(1, 19) = 76 : firstCharMap(1, 20) = 77 : firstCharMap(1, 21) = 78 : firstCharMap(1, 22) = 79 : firstCharMap(1, 23) = 80

        firstCharMap(2, 0) = 56 : firstCharMap(2, 1) = 57 : firstCharMap(2, 2) = 43 : firstCharMap(2, 3) = 47 : firstCharMap(2, 4) = 52 : firstCharMap(2, 5) = 53 : firstCharMap(2, 6) = 54 : firstCharMap(2, 7) = 55
        firstCharMap(2, 8) = 107 : firstCharMap(2, 9) = 108 : firstCharMap(2, 10) = 109 : firstCharMap(2, 11) = 110 : firstCharMap(2, 12) = 103 : firstCharMap(2, 13) = 104 : firstCharMap(2, 14) = 105 : firstCharMap(2, 15) = 106
        firstCharMap(2, 16) = 115 : firstCharMap(2, 17) = 116 : firstCharMap(2, 18) = 117 : firstCharMap(2, 19) = 118 : firstCharMap(2, 20) = 111 : firstCharMap(2, 21) = 112 : firstCharMap(2, 22) = 113 : firstCharMap(2, 23) = 114

        firstCharMap(3, 0) = 103 : firstCharMap(3, 1) = 104 : firstCharMap(3, 2) = 105 : firstCharMap(3, 3) = 106 : firstCharMap(3, 4) = 107 : firstCharMap(3, 5) = 108 : firstCharMap(3, 6) = 109 : firstCharMap(3, 7) = 110
        firstCharMap(3, 8) = 52 : firstCharMap(3, 9) = 53 : firstCharMap(3, 10) = 54 : firstCharMap(3, 11) = 55 : firstCharMap(3, 12) = 56 : firstCharMap(3, 13) = 57 : firstCharMap(3, 14) = 43 : firstCharMap(3, 15) = 47
        firstCharMap(3, 16) = 119 : firstCharMap(3, 17) = 120 : firstCharMap(3, 18) = 121 : firstCharMap(3, 19) = 122 : firstCharMap(3, 20) = 48 : firstCharMap(3, 21) = 49 : firstCharMap(3, 22) = 50 : firstCharMap(3, 23) = 51

        firstCharMap(4, 0) = 83 : firstCharMap(4, 1) = 84 : firstCharMap(4, 2) = 81 : firstCharMap(4, 3) = 82 : firstCharMap(4, 4) = 87 : firstCharMap(4, 5) = 88 : firstCharMap(4, 6) = 85 : firstCharMap(4, 7) = 86
        firstCharMap(4, 8) = 75 : firstCharMap(4, 9) = 76 : firstCharMap(4, 10) = 73 : firstCharMap(4, 11) = 74 : firstCharMap(4, 12) = 79 : firstCharMap(4, 13) = 80 : firstCharMap(4, 14) = 77 : firstCharMap(4, 15) = 78
        firstCharMap(4, 16) = 67 : firstCharMap(4, 17) = 68 : firstCharMap(4, 18) = 65 : firstCharMap(4, 19) = 66 : firstCharMap(4, 20) = 71 : firstCharMap(4, 21) = 72 : firstCharMap(4, 22) = 69 : firstCharMap(4, 23) = 70

        firstCharMap(5, 0) = 67 : firstCharMap(5, 1) = 68 : firstCharMap(5, 2) = 65 : firstCharMap(5, 3) = 66 : firstCharMap(5, 4) = 71 : firstCharMap(5, 5) = 72 : firstCharMap(5, 6) = 69 : firstCharMap(5, 7) = 70
        firstCharMap(5, 8) = 97 : firstCharMap(5, 9) = 98 : firstCharMap(5, 10) = 89 : firstCharMap(5, 11) = 90 : firstCharMap(5, 12) = 101 : firstCharMap(5, 13) = 102 : firstCharMap(5, 14) = 99 : firstCharMap(5, 15) = 100
        firstCharMap(5, 16) = 83 : firstCharMap(5, 17) = 84 : firstCharMap(5, 18) = 81 : firstCharMap(5, 19) = 82 : firstCharMap(5, 20) = 87 : firstCharMap(5, 21) = 88 : firstCharMap(5, 22) = 85 : firstCharMap(5, 23) = 86

        ' Only this table has a row 6, and Decode reads just one code from group 6 before
        ' stopping.
        firstCharMap(6, 0) = 55 : firstCharMap(6, 1) = 54 : firstCharMap(6, 2) = 53 : firstCharMap(6, 3) = 52 : firstCharMap(6, 4) = 47 : firstCharMap(6, 5) = 43 : firstCharMap(6, 6) = 57 : firstCharMap(6, 7) = 56
        firstCharMap(6, 8) = 106 : firstCharMap(6, 9) = 105 : firstCharMap(6, 10) = 104 : firstCharMap(6, 11) = 103 : firstCharMap(6, 12) = 110 : firstCharMap(6, 13) = 109 : firstCharMap(6, 14) = 108 : firstCharMap(6, 15) = 107
        firstCharMap(6, 16) = 114 : firstCharMap(6, 17) = 113 : firstCharMap(6, 18) = 112 : firstCharMap(6, 19) = 111 : firstCharMap(6, 20) = 118 : firstCharMap(6, 21) = 117 : firstCharMap(6, 22) = 116 : firstCharMap(6, 23) = 115

        'Second character of each group, by group position
        '------------------------------------------------------
        secondCharMap(0, 0) = 74 : secondCharMap(0, 1) = 73 : secondCharMap(0, 2) = 80 : secondCharMap(0, 3) = 79 : secondCharMap(0, 4) = 78 : secondCharMap(0, 5) = 77 : secondCharMap(0, 6) = 90 : secondCharMap(0, 7) = 89
        secondCharMap(0, 8) = 102 : secondCharMap(0, 9) = 101 : secondCharMap(0, 10) = 100 : secondCharMap(0, 11) = 99 : secondCharMap(0, 12) = 112 : secondCharMap(0, 13) = 111 : secondCharMap(0, 14) = 118 : secondCharMap(0, 15) = 117
        secondCharMap(0, 16) = 116 : secondCharMap(0, 17) = 115 : secondCharMap(0, 18) = 53 : secondCharMap(0, 19) = 52 : secondCharMap(0, 20) = 47 : secondCharMap(0, 21) = 43 : secondCharMap(0, 22) = 57 : secondCharMap(0, 23) = 56

        secondCharMap(1, 0) = 71 : secondCharMap(1, 1) = 72 : secondCharMap(1, 2) = 65 : secondCharMap(1, 3) = 66 : secondCharMap(1, 4) = 67 : secondCharMap(1, 5) = 68 : secondCharMap(1, 6) = 87 : secondCharMap(1, 7) = 88
        secondCharMap(1, 8) = 81 : secondCharMap(1, 9) = 82 : secondCharMap(1, 10) = 83 : secondCharMap(1, 11) = 84 : secondCharMap(1, 12) = 109 : secondCharMap(1, 13) = 110 : secondCharMap(1, 14) = 103 : secondCharMap(1, 15) = 104
        secondCharMap(1, 16) = 105 : secondCharMap(1, 17) = 106 : secondCharMap(1, 18) = 50 : secondCharMap(1, 19) = 51 : secondCharMap(1, 20) = 119 : secondCharMap(1, 21) = 120 : secondCharMap(1, 22) = 121 : secondCharMap(1, 23) = 122

        secondCharMap(2, 0) = 50 : secondCharMap(2, 1) = 51 : secondCharMap(2, 2) = 119 : secondCharMap(2, 3) = 120 : secondCharMap(2, 4) = 121 : secondCharMap(2, 5) = 122 : secondCharMap(2, 6) = 109 : secondCharMap(2, 7) = 110
        secondCharMap(2, 8) = 103 : secondCharMap(2, 9) = 104 : secondCharMap(2, 10) = 105 : secondCharMap(2, 11) = 106 : secondCharMap(2, 12) = 87 : secondCharMap(2, 13) = 88 : secondCharMap(2, 14) = 81 : secondCharMap(2, 15) = 82
        secondCharMap(2, 16) = 83 : secondCharMap(2, 17) = 84 : secondCharMap(2, 18) = 71 : secondCharMap(2, 19) = 72 : secondCharMap(2, 20) = 65 : secondCharMap(2, 21) = 66 : secondCharMap(2, 22) = 67 : secondCharMap(2, 23) = 68

        secondCharMap(3, 0) = 121 : secondCharMap(3, 1) = 122 : secondCharMap(3, 2) = 48 : secondCharMap(3, 3) = 49 : secondCharMap(3, 4) = 50 : secondCharMap(3, 5) = 51 : secondCharMap(3, 6) = 105 : secondCharMap(3, 7) = 106
        secondCharMap(3, 8) = 107 : secondCharMap(3, 9) = 108 : secondCharMap(3, 10) = 109 : secondCharMap(3, 11) = 110 : secondCharMap(3, 12) = 83 : secondCharMap(3, 13) = 84 : secondCharMap(3, 14) = 85 : secondCharMap(3, 15) = 86
        secondCharMap(3, 16) = 87 : secondCharMap(3, 17) = 88 : secondCharMap(3, 18) = 67 : secondCharMap(3, 19) = 68 : secondCharMap(3, 20) = 69 : secondCharMap(3, 21) = 70 : secondCharMap(3, 22) = 71 : secondCharMap(3, 23) = 72

        secondCharMap(4, 0) = 115 : secondCharMap(4, 1) = 116 : secondCharMap(4, 2) = 113 : secondCharMap(4, 3) = 114 : secondCharMap(4, 4) = 111 : secondCharMap(4, 5) = 112 : secondCharMap(4, 6) = 56 : secondCharMap(4, 7) = 57
        secondCharMap(4, 8) = 54 : secondCharMap(4, 9) = 55 : secondCharMap(4, 10) = 52 : secondCharMap(4, 11) = 53 : secondCharMap(4, 12) = 77 : secondCharMap(4, 13) = 78 : secondCharMap(4, 14) = 75 : secondCharMap(4, 15) = 76
        secondCharMap(4, 16) = 73 : secondCharMap(4, 17) = 74 : secondCharMap(4, 18) = 99 : secondCharMap(4, 19) = 100 : secondCharMap(4, 20) = 97 : secondCharMap(4, 21) = 98 : secondCharMap(4, 22) = 89 : secondCharMap(4, 23) = 90

        secondCharMap(5, 0) = 75 : secondCharMap(5, 1) = 76 : secondCharMap(5, 2) = 77 : secondCharMap(5, 3) = 78 : secondCharMap(5, 4) = 79 : secondCharMap(5, 5) = 80 : secondCharMap(5, 6) = 97 : secondCharMap(5, 7) = 98
        secondCharMap(5, 8) = 99 : secondCharMap(5, 9) = 100 : secondCharMap(5, 10) = 101 : secondCharMap(5, 11) = 102 : secondCharMap(5, 12) = 113 : secondCharMap(5, 13) = 114 : secondCharMap(5, 14) = 115 : secondCharMap(5, 15) = 116
        secondCharMap(5, 16) = 117 : secondCharMap(5, 17) = 118 : secondCharMap(5, 18) = 54 : secondCharMap(5, 19) = 55 : secondCharMap(5, 20) = 56 : secondCharMap(5, 21) = 57 : secondCharMap(5, 22) = 43 : secondCharMap(5, 23) = 47

        'Third character of each group, by group position
        '------------------------------------------------------
        thirdCharMap(0, 0) = 103 : thirdCharMap(0, 1) = 104 : thirdCharMap(0, 2) = 107 : thirdCharMap(0, 3) = 108 : thirdCharMap(0, 4) = 111 : thirdCharMap(0, 5) = 112 : thirdCharMap(0, 6) = 115 : thirdCharMap(0, 7) = 116
        thirdCharMap(0, 8) = 119 : thirdCharMap(0, 9) = 120 : thirdCharMap(0, 10) = 48 : thirdCharMap(0, 11) = 49 : thirdCharMap(0, 12) = 52 : thirdCharMap(0, 13) = 53 : thirdCharMap(0, 14) = 56 : thirdCharMap(0, 15) = 57
        thirdCharMap(0, 16) = 65 : thirdCharMap(0, 17) = 66 : thirdCharMap(0, 18) = 69 : thirdCharMap(0, 19) = 70 : thirdCharMap(0, 20) = 73 : thirdCharMap(0, 21) = 74 : thirdCharMap(0, 22) = 77 : thirdCharMap(0, 23) = 78
        thirdCharMap(0, 24) = 81 : thirdCharMap(0, 25) = 82 : thirdCharMap(0, 26) = 85 : thirdCharMap(0, 27) = 86 : thirdCharMap(0, 28) = 89 : thirdCharMap(0, 29) = 90 : thirdCharMap(0, 30) = 99 : thirdCharMap(0, 31) = 100

        thirdCharMap(1, 0) = 79 : thirdCharMap(1, 1) = 80 : thirdCharMap(1, 2) = 75 : thirdCharMap(1, 3) = 76 : thirdCharMap(1, 4) = 71 : thirdCharMap(1, 5) = 72 : thirdCharMap(1, 6) = 67 : thirdCharMap(1, 7) = 68
        thirdCharMap(1, 8) = 101 : thirdCharMap(1, 9) = 102 : thirdCharMap(1, 10) = 97 : thirdCharMap(1, 11) = 98 : thirdCharMap(1, 12) = 87 : thirdCharMap(1, 13) = 88 : thirdCharMap(1, 14) = 83 : thirdCharMap(1, 15) = 84
        thirdCharMap(1, 16) = 117 : thirdCharMap(1, 17) = 118 : thirdCharMap(1, 18) = 113 : thirdCharMap(1, 19) = 114 : thirdCharMap(1, 20) = 109 : thirdCharMap(1, 21) = 110 : thirdCharMap(1, 22) = 105 : thirdCharMap(1, 23) = 106
        thirdCharMap(1, 24) = 43 : thirdCharMap(1, 25) = 47 : thirdCharMap(1, 26) = 54 : thirdCharMap(1, 27) = 55 : thirdCharMap(1, 28) = 50 : thirdCharMap(1, 29) = 51 : thirdCharMap(1, 30) = 121 : thirdCharMap(1, 31) = 122

        thirdCharMap(2, 0) = 114 : thirdCharMap(2, 1) = 113 : thirdCharMap(2, 2) = 118 : thirdCharMap(2, 3) = 117 : thirdCharMap(2, 4) = 106 : thirdCharMap(2, 5) = 105 : thirdCharMap(2, 6) = 110 : thirdCharMap(2, 7) = 109
        thirdCharMap(2, 8) = 55 : thirdCharMap(2, 9) = 54 : thirdCharMap(2, 10) = 47 : thirdCharMap(2, 11) = 43 : thirdCharMap(2, 12) = 122 : thirdCharMap(2, 13) = 121 : thirdCharMap(2, 14) = 51 : thirdCharMap(2, 15) = 50
        thirdCharMap(2, 16) = 76 : thirdCharMap(2, 17) = 75 : thirdCharMap(2, 18) = 80 : thirdCharMap(2, 19) = 79 : thirdCharMap(2, 20) = 68 : thirdCharMap(2, 21) = 67 : thirdCharMap(2, 22) = 72 : thirdCharMap(2, 23) = 71
        thirdCharMap(2, 24) = 98 : thirdCharMap(2, 25) = 97 : thirdCharMap(2, 26) = 102 : thirdCharMap(2, 27) = 101 : thirdCharMap(2, 28) = 84 : thirdCharMap(2, 29) = 83 : thirdCharMap(2, 30) = 88 : thirdCharMap(2, 31) = 87

        thirdCharMap(3, 0) = 104 : thirdCharMap(3, 1) = 103 : thirdCharMap(3, 2) = 108 : thirdCharMap(3, 3) = 107 : thirdCharMap(3, 4) = 112 : thirdCharMap(3, 5) = 111 : thirdCharMap(3, 6) = 116 : thirdCharMap(3, 7) = 115
        thirdCharMap(3, 8) = 120 : thirdCharMap(3, 9) = 119 : thirdCharMap(3, 10) = 49 : thirdCharMap(3, 11) = 48 : thirdCharMap(3, 12) = 53 : thirdCharMap(3, 13) = 52 : thirdCharMap(3, 14) = 57 : thirdCharMap(3, 15) = 56
        thirdCharMap(3, 16) = 66 : thirdCharMap(3, 17) = 65 : thirdCharMap(3, 18) = 70 : thirdCharMap(3, 19) = 69 : thirdCharMap(3, 20) = 74 : thirdCharMap(3, 21) = 73 : thirdCharMap(3, 22) = 78 : thirdCharMap(3, 23) = 77
        thirdCharMap(3, 24) = 82 : thirdCharMap(3, 25) = 81 : thirdCharMap(3, 26) = 86 : thirdCharMap(3, 27) = 85 : thirdCharMap(3, 28) = 90 : thirdCharMap(3, 29) = 89 : thirdCharMap(3, 30) = 100 : thirdCharMap(3, 31) = 99

        thirdCharMap(4, 0) = 70 : thirdCharMap(4, 1) = 69 : thirdCharMap(4, 2) = 66 : thirdCharMap(4, 3) = 65 : thirdCharMap(4, 4) = 78 : thirdCharMap(4, 5) = 77 : thirdCharMap(4, 6) = 74 : thirdCharMap(4, 7) = 73
        thirdCharMap(4, 8) = 86 : thirdCharMap(4, 9) = 85 : thirdCharMap(4, 10) = 82 : thirdCharMap(4, 11) = 81 : thirdCharMap(4, 12) = 100 : thirdCharMap(4, 13) = 99 : thirdCharMap(4, 14) = 90 : thirdCharMap(4, 15) = 89
        thirdCharMap(4, 16) = 108 : thirdCharMap(4, 17) = 107 : thirdCharMap(4, 18) = 104 : thirdCharMap(4, 19) = 103 : thirdCharMap(4, 20) = 116 : thirdCharMap(4, 21) = 115 : thirdCharMap(4, 22) = 112 : thirdCharMap(4, 23) = 111
        thirdCharMap(4, 24) = 49 : thirdCharMap(4, 25) = 48 : thirdCharMap(4, 26) = 120 : thirdCharMap(4, 27) = 119 : thirdCharMap(4, 28) = 57 : thirdCharMap(4, 29) = 56 : thirdCharMap(4, 30) = 53 : thirdCharMap(4, 31) = 52

        thirdCharMap(5, 0) = 78 : thirdCharMap(5, 1) = 77 : thirdCharMap(5, 2) = 74 : thirdCharMap(5, 3) = 73 : thirdCharMap(5, 4) = 70 : thirdCharMap(5, 5) = 69 : thirdCharMap(5, 6) = 66 : thirdCharMap(5, 7) = 65
        thirdCharMap(5, 8) = 100 : thirdCharMap(5, 9) = 99 : thirdCharMap(5, 10) = 90 : thirdCharMap(5, 11) = 89 : thirdCharMap(5, 12) = 86 : thirdCharMap(5, 13) = 85 : thirdCharMap(5, 14) = 82 : thirdCharMap(5, 15) = 81
        thirdCharMap(5, 16) = 116 : thirdCharMap(5, 17) = 115 : thirdCharMap(5, 18) = 112 : thirdCharMap(5, 19) = 111 : thirdCharMap(5, 20) = 108 : thirdCharMap(5, 21) = 107 : thirdCharMap(5, 22) = 104 : thirdCharMap(5, 23) = 103
        thirdCharMap(5, 24) = 57 : thirdCharMap(5, 25) = 56 : thirdCharMap(5, 26) = 53 : thirdCharMap(5, 27) = 52 : thirdCharMap(5, 28) = 49 : thirdCharMap(5, 29) = 48 : thirdCharMap(5, 30) = 120 : thirdCharMap(5, 31) = 119

        'Third character when the group is padded, groups 1 and 2
        '------------------------------------------------------
        thirdCharPadMap(0, 0) = 77 : thirdCharPadMap(0, 1) = 73 : thirdCharPadMap(0, 2) = 69 : thirdCharPadMap(0, 3) = 65 : thirdCharPadMap(0, 4) = 99 : thirdCharPadMap(0, 5) = 89 : thirdCharPadMap(0, 6) = 85 : thirdCharPadMap(0, 7) = 81
        thirdCharPadMap(0, 8) = 115 : thirdCharPadMap(0, 9) = 111 : thirdCharPadMap(0, 10) = 107 : thirdCharPadMap(0, 11) = 103 : thirdCharPadMap(0, 12) = 56 : thirdCharPadMap(0, 13) = 52 : thirdCharPadMap(0, 14) = 48 : thirdCharPadMap(0, 15) = 119

        ' Row 0 above serves group 1 and this row serves group 2, because both Encode and Decode
        ' pick the row as group - 1.
        thirdCharPadMap(1, 0) = 111 : thirdCharPadMap(1, 1) = 115 : thirdCharPadMap(1, 2) = 103 : thirdCharPadMap(1, 3) = 107 : thirdCharPadMap(1, 4) = 52 : thirdCharPadMap(1, 5) = 56 : thirdCharPadMap(1, 6) = 119 : thirdCharPadMap(1, 7) = 48
        thirdCharPadMap(1, 8) = 73 : thirdCharPadMap(1, 9) = 77 : thirdCharPadMap(1, 10) = 65 : thirdCharPadMap(1, 11) = 69 : thirdCharPadMap(1, 12) = 89 : thirdCharPadMap(1, 13) = 99 : thirdCharPadMap(1, 14) = 81 : thirdCharPadMap(1, 15) = 85

        'Fourth character of each group, by group position
        '------------------------------------------------------
        fourthCharMap(0, 0) = 86 : fourthCharMap(0, 1) = 85 : fourthCharMap(0, 2) = 88 : fourthCharMap(0, 3) = 87 : fourthCharMap(0, 4) = 82 : fourthCharMap(0, 5) = 81 : fourthCharMap(0, 6) = 84 : fourthCharMap(0, 7) = 83
        fourthCharMap(0, 8) = 100 : fourthCharMap(0, 9) = 99 : fourthCharMap(0, 10) = 102 : fourthCharMap(0, 11) = 101 : fourthCharMap(0, 12) = 90 : fourthCharMap(0, 13) = 89 : fourthCharMap(0, 14) = 98 : fourthCharMap(0, 15) = 97
        fourthCharMap(0, 16) = 70 : fourthCharMap(0, 17) = 69 : fourthCharMap(0, 18) = 72 : fourthCharMap(0, 19) = 71 : fourthCharMap(0, 20) = 66 : fourthCharMap(0, 21) = 65 : fourthCharMap(0, 22) = 68 : fourthCharMap(0, 23) = 67
        fourthCharMap(0, 24) = 78 : fourthCharMap(0, 25) = 77 : fourthCharMap(0, 26) = 80 : fourthCharMap(0, 27) = 79 : fourthCharMap(0, 28) = 74 : fourthCharMap(0, 29) = 73 : fourthCharMap(0, 30) = 76 : fourthCharMap(0, 31) = 75
        fourthCharMap(0, 32) = 49 : fourthCharMap(0, 33) = 48 : fourthCharMap(0, 34) = 51 : fourthCharMap(0, 35) = 50 : fourthCharMap(0, 36) = 120 : fourthCharMap(0, 37) = 119 : fourthCharMap(0, 38) = 122 : fourthCharMap(0, 39) = 121
        fourthCharMap(0, 40) = 57 : fourthCharMap(0, 41) = 56 : fourthCharMap(0, 42) = 47 : fourthCharMap(0, 43) = 43 : fourthCharMap(0, 44) = 53 : fourthCharMap(0, 45) = 52 : fourthCharMap(0, 46) = 55 : fourthCharMap(0, 47) = 54
        fourthCharMap(0, 48) = 108 : fourthCharMap(0, 49) = 107 : fourthCharMap(0, 50) = 110 : fourthCharMap(0, 51) = 109 : fourthCharMap(0, 52) = 104 : fourthCharMap(0, 53) = 103 : fourthCharMap(0, 54) = 106 : fourthCharMap(0, 55) = 105
        fourthCharMap(0, 56) = 116 : fourthCharMap(0, 57) = 115 : fourthCharMap(0, 58) = 118 : fourthCharMap(0, 59) = 117 : fourthCharMap(0, 60) = 112 : fourthCharMap(0, 61) = 111 : fourthCharMap(0, 62) = 114 : fourthCharMap(0, 63) = 113

        fourthCharMap(1, 0) = 50 : fourthCharMap(1, 1) = 51 : fourthCharMap(1, 2) = 48 : fourthCharMap(1, 3) = 49 : fourthCharMap(1, 4) = 121 : fourthCharMap(1, 5) = 122 : fourthCharMap(1, 6) = 119 : fourthCharMap(1, 7) = 120
        fourthCharMap(1, 8) = 43 : fourthCharMap(1, 9) = 47 : fourthCharMap(1, 10) = 56 : fourthCharMap(1, 11) = 57 : fourthCharMap(1, 12) = 54 : fourthCharMap(1, 13) = 55 : fourthCharMap(1, 14) = 52 : fourthCharMap(1, 15) = 53
        fourthCharMap(1, 16) = 109 : fourthCharMap(1, 17) = 110 : fourthCharMap(1, 18) = 107 : fourthCharMap(1, 19) = 108 : fourthCharMap(1, 20) = 105 : fourthCharMap(1, 21) = 106 : fourthCharMap(1, 22) = 103 : fourthCharMap(1, 23) = 104
        fourthCharMap(1, 24) = 117 : fourthCharMap(1, 25) = 118 : fourthCharMap(1, 26) = 115 : fourthCharMap(1, 27) = 116 : fourthCharMap(1, 28) = 113 : fourthCharMap(1, 29) = 114 : fourthCharMap(1, 30) = 111 : fourthCharMap(1, 31) = 112
        fourthCharMap(1, 32) = 87 : fourthCharMap(1, 33) = 88 : fourthCharMap(1, 34) = 85 : fourthCharMap(1, 35) = 86 : fourthCharMap(1, 36) = 83 : fourthCharMap(1, 37) = 84 : fourthCharMap(1, 38) = 81 : fourthCharMap(1, 39) = 82
        fourthCharMap(1, 40) = 101 : fourthCharMap(1, 41) = 102 : fourthCharMap(1, 42) = 99 : fourthCharMap(1, 43) = 100 : fourthCharMap(1, 44) = 97 : fourthCharMap(1, 45) = 98 : fourthCharMap(1, 46) = 89 : fourthCharMap(1, 47) = 90
        fourthCharMap(1, 48) = 71 : fourthCharMap(1, 49) = 72 : fourthCharMap(1, 50) = 69 : fourthCharMap(1, 51) = 70 : fourthCharMap(1, 52) = 67 : fourthCharMap(1, 53) = 68 : fourthCharMap(1, 54) = 65 : fourthCharMap(1, 55) = 66
        fourthCharMap(1, 56) = 79 : fourthCharMap(1, 57) = 80 : fourthCharMap(1, 58) = 77 : fourthCharMap(1, 59) = 78 : fourthCharMap(1, 60) = 75 : fourthCharMap(1, 61) = 76 : fourthCharMap(1, 62) = 73 : fourthCharMap(1, 63) = 74

        fourthCharMap(2, 0) = 71 : fourthCharMap(2, 1) = 72 : fourthCharMap(2, 2) = 69 : fourthCharMap(2, 3) = 70 : fourthCharMap(2, 4) = 67 : fourthCharMap(2, 5) = 68 : fourthCharMap(2, 6) = 65 : fourthCharMap(2, 7) = 66
        fourthCharMap(2, 8) = 79 : fourthCharMap(2, 9) = 80 : fourthCharMap(2, 10) = 77 : fourthCharMap(2, 11) = 78 : fourthCharMap(2, 12) = 75 : fourthCharMap(2, 13) = 76 : fourthCharMap(2, 14) = 73 : fourthCharMap(2, 15) = 74
        fourthCharMap(2, 16) = 87 : fourthCharMap(2, 17) = 88 : fourthCharMap(2, 18) = 85 : fourthCharMap(2, 19) = 86 : fourthCharMap(2, 20) = 83 : fourthCharMap(2, 21) = 84 : fourthCharMap(2, 22) = 81 : fourthCharMap(2, 23) = 82
        fourthCharMap(2, 24) = 101 : fourthCharMap(2, 25) = 102 : fourthCharMap(2, 26) = 99 : fourthCharMap(2, 27) = 100 : fourthCharMap(2, 28) = 97 : fourthCharMap(2, 29) = 98 : fourthCharMap(2, 30) = 89 : fourthCharMap(2, 31) = 90
        fourthCharMap(2, 32) = 109 : fourthCharMap(2, 33) = 110 : fourthCharMap(2, 34) = 107 : fourthCharMap(2, 35) = 108 : fourthCharMap(2, 36) = 105 : fourthCharMap(2, 37) = 106 : fourthCharMap(2, 38) = 103 : fourthCharMap(2, 39) = 104
        fourthCharMap(2, 40) = 117 : fourthCharMap(2, 41) = 118 : fourthCharMap(2, 42) = 115 : fourthCharMap(2, 43) = 116 : fourthCharMap(2, 44) = 113 : fourthCharMap(2, 45) = 114 : fourthCharMap(2, 46) = 111 : fourthCharMap(2, 47) = 112
        fourthCharMap(2, 48) = 50 : fourthCharMap(2, 49) = 51 : fourthCharMap(2, 50) = 48 : fourthCharMap(2, 51) = 49 : fourthCharMap(2, 52) = 121 : fourthCharMap(2, 53) = 122 : fourthCharMap(2, 54) = 119 : fourthCharMap(2, 55) = 120
        fourthCharMap(2, 56) = 43 : fourthCharMap(2, 57) = 47 : fourthCharMap(2, 58) = 56 : fourthCharMap(2, 59) = 57 : fourthCharMap(2, 60) = 54 : fourthCharMap(2, 61) = 55 : fourthCharMap(2, 62) = 52 : fourthCharMap(2, 63) = 53

        fourthCharMap(3, 0) = 100 : fourthCharMap(3, 1) = 99 : fourthCharMap(3, 2) = 102 : fourthCharMap(3, 3) = 101 : fourthCharMap(3, 4) = 90 : fourthCharMap(3, 5) = 89 : fourthCharMap(3, 6) = 98 : fourthCharMap(3, 7) = 97
        fourthCharMap(3, 8) = 86 : fourthCharMap(3, 9) = 85 : fourthCharMap(3, 10) = 88 : fourthCharMap(3, 11) = 87 : fourthCharMap(3, 12) = 82 : fourthCharMap(3, 13) = 81 : fourthCharMap(3, 14) = 84 : fourthCharMap(3, 15) = 83
        fourthCharMap(3, 16) = 78 : fourthCharMap(3, 17) = 77 : fourthCharMap(3, 18) = 80 : fourthCharMap(3, 19) = 79 : fourthCharMap(3, 20) = 74 : fourthCharMap(3, 21) = 73 : fourthCharMap(3, 22) = 76 : fourthCharMap(3, 23) = 75
        fourthCharMap(3, 24) = 70 : fourthCharMap(3, 25) = 69 : fourthCharMap(3, 26) = 72 : fourthCharMap(3, 27) = 71 : fourthCharMap(3, 28) = 66 : fourthCharMap(3, 29) = 65 : fourthCharMap(3, 30) = 68 : fourthCharMap(3, 31) = 67
        fourthCharMap(3, 32) = 57 : fourthCharMap(3, 33) = 56 : fourthCharMap(3, 34) = 47 : fourthCharMap(3, 35) = 43 : fourthCharMap(3, 36) = 53 : fourthCharMap(3, 37) = 52 : fourthCharMap(3, 38) = 55 : fourthCharMap(3, 39) = 54
        fourthCharMap(3, 40) = 49 : fourthCharMap(3, 41) = 48 : fourthCharMap(3, 42) = 51 : fourthCharMap(3, 43) = 50 : fourthCharMap(3, 44) = 120 : fourthCharMap(3, 45) = 119 : fourthCharMap(3, 46) = 122 : fourthCharMap(3, 47) = 121
        fourthCharMap(3, 48) = 116 : fourthCharMap(3, 49) = 115 : fourthCharMap(3, 50) = 118 : fourthCharMap(3, 51) = 117 : fourthCharMap(3, 52) = 112 : fourthCharMap(3, 53) = 111 : fourthCharMap(3, 54) = 114 : fourthCharMap(3, 55) = 113
        fourthCharMap(3, 56) = 108 : fourthCharMap(3, 57) = 107 : fourthCharMap(3, 58) = 110 : fourthCharMap(3, 59) = 109 : fourthCharMap(3, 60) = 104 : fourthCharMap(3, 61) = 103 : fourthCharMap(3, 62) = 106 : fourthCharMap(3, 63) = 105

        fourthCharMap(4, 0) = 121 : fourthCharMap(4, 1) = 122 : fourthCharMap(4, 2) = 119 : fourthCharMap(4, 3) = 120 : fourthCharMap(4, 4) = 50 : fourthCharMap(4, 5) = 51 : fourthCharMap(4, 6) = 48 : fourthCharMap(4, 7) = 49
        fourthCharMap(4, 8) = 54 : fourthCharMap(4, 9) = 55 : fourthCharMap(4, 10) = 52 : fourthCharMap(4, 11) = 53 : fourthCharMap(4, 12) = 43 : fourthCharMap(4, 13) = 47 : fourthCharMap(4, 14) = 56 : fourthCharMap(4, 15) = 57
        fourthCharMap(4, 16) = 105 : fourthCharMap(4, 17) = 106 : fourthCharMap(4, 18) = 103 : fourthCharMap(4, 19) = 104 : fourthCharMap(4, 20) = 109 : fourthCharMap(4, 21) = 110 : fourthCharMap(4, 22) = 107 : fourthCharMap(4, 23) = 108
        fourthCharMap(4, 24) = 113 : fourthCharMap(4, 25) = 114 : fourthCharMap(4, 26) = 111 : fourthCharMap(4, 27) = 112 : fourthCharMap(4, 28) = 117 : fourthCharMap(4, 29) = 118 : fourthCharMap(4, 30) = 115 : fourthCharMap(4, 31) = 116
        fourthCharMap(4, 32) = 83 : fourthCharMap(4, 33) = 84 : fourthCharMap(4, 34) = 81 : fourthCharMap(4, 35) = 82 : fourthCharMap(4, 36) = 87 : fourthCharMap(4, 37) = 88 : fourthCharMap(4, 38) = 85 : fourthCharMap(4, 39) = 86
        fourthCharMap(4, 40) = 97 : fourthCharMap(4, 41) = 98 : fourthCharMap(4, 42) = 89 : fourthCharMap(4, 43) = 90 : fourthCharMap(4, 44) = 101 : fourthCharMap(4, 45) = 102 : fourthCharMap(4, 46) = 99 : fourthCharMap(4, 47) = 100
        fourthCharMap(4, 48) = 67 : fourthCharMap(4, 49) = 68 : fourthCharMap(4, 50) = 65 : fourthCharMap(4, 51) = 66 : fourthCharMap(4, 52) = 71 : fourthCharMap(4, 53) = 72 : fourthCharMap(4, 54) = 69 : fourthCharMap(4, 55) = 70
        fourthCharMap(4, 56) = 75 : fourthCharMap(4, 57) = 76 : fourthCharMap(4, 58) = 73 : fourthCharMap(4, 59) = 74 : fourthCharMap(4, 60) = 79 : fourthCharMap(4, 61) = 80 : fourthCharMap(4, 62) = 77 : fourthCharMap(4, 63) = 78

        fourthCharMap(5, 0) = 86 : fourthCharMap(5, 1) = 85 : fourthCharMap(5, 2) = 88 : fourthCharMap(5, 3) = 87 : fourthCharMap(5, 4) = 82 : fourthCharMap(5, 5) = 81 : fourthCharMap(5, 6) = 84 : fourthCharMap(5, 7) = 83
        fourthCharMap(5, 8) = 100 : fourthCharMap(5, 9) = 99 : fourthCharMap(5, 10) = 102 : fourthCharMap(5, 11) = 101 : fourthCharMap(5, 12) = 90 : fourthCharMap(5, 13) = 89 : fourthCharMap(5, 14) = 98 : fourthCharMap(5, 15) = 97
        fourthCharMap(5, 16) = 70 : fourthCharMap(5, 17) = 69 : fourthCharMap(5, 18) = 72 : fourthCharMap(5, 19) = 71 : fourthCharMap(5, 20) = 66 : fourthCharMap(5, 21) = 65 : fourthCharMap(5, 22) = 68 : fourthCharMap(5, 23) = 67
        fourthCharMap(5, 24) = 78 : fourthCharMap(5, 25) = 77 : fourthCharMap(5, 26) = 80 : fourthCharMap(5, 27) = 79 : fourthCharMap(5, 28) = 74 : fourthCharMap(5, 29) = 73 : fourthCharMap(5, 30) = 76 : fourthCharMap(5, 31) = 75
        fourthCharMap(5, 32) = 49 : fourthCharMap(5, 33) = 48 : fourthCharMap(5, 34) = 51 : fourthCharMap(5, 35) = 50 : fourthCharMap(5, 36) = 120 : fourthCharMap(5, 37) = 119 : fourthCharMap(5, 38) = 122 : fourthCharMap(5, 39) = 121
        fourthCharMap(5, 40) = 57 : fourthCharMap(5, 41) = 56 : fourthCharMap(5, 42) = 47 : fourthCharMap(5, 43) = 43 : fourthCharMap(5, 44) = 53 : fourthCharMap(5, 45) = 52 : fourthCharMap(5, 46) = 55 : fourthCharMap(5, 47) = 54
        fourthCharMap(5, 48) = 108 : fourthCharMap(5, 49) = 107 : fourthCharMap(5, 50) = 110 : fourthCharMap(5, 51) = 109 : fourthCharMap(5, 52) = 104 : fourthCharMap(5, 53) = 103 : fourthCharMap(5, 54) = 106 : fourthCharMap(5, 55) = 105
        fourthCharMap(5, 56) = 116 : fourthCharMap(5, 57) = 115 : fourthCharMap(5, 58) = 118 : fourthCharMap(5, 59) = 117 : fourthCharMap(5, 60) = 112 : fourthCharMap(5, 61) = 111 : fourthCharMap(5, 62) = 114 : fourthCharMap(5, 63) = 113

    End Sub

    '--------------------------------------------------------------------
    'Decode a string produced by Encode
    Public Function Decode(ByVal source As String) As String
        ' The loop reads source four characters at a time and uses the group number as the table
        ' row. Rebuilt codes go into values starting at position 1, and outPos always holds the
        ' count produced so far. A group yields up to three codes, and padding or group 6 ends the
        ' whole walk, so only the last group may be short. values has room for 19 codes: six
        ' groups of three plus the single code of group 6.
        Dim index, outPos, group As Integer
        Dim values(19) As Integer
        Dim char2, char3, offset, char4, length As Integer
        Dim groupCount As Integer, char1 As Integer

        InitMaps()

        ' Returned unchanged when source is empty.
        Decode = String.Empty

        length = Len(source)
        If length = 0 Then Exit Function

        'Number of four character groups
        groupCount = CInt(length / 4)

        ' Encode writes exactly four characters per group, so the division above is exact for its
        ' output. outPos is raised before each store, so the first code lands in values(1).
        outPos = 0

        For group = 0 To groupCount - 1

            ' offset is zero-based while Mid is one-based, hence 1 + offset through 4 + offset
            ' below.
            offset = 4 * group

            'get the four characters of the group
            char1 = Asc(Mid(source, 1 + offset, 1))
            char2 = Asc(Mid(source, 2 + offset, 1))
            char3 = Asc(Mid(source, 3 + offset, 1))
            char4 = Asc(Mid(source, 4 + offset, 1))

            '*******************First Character****************************************************
            outPos = outPos + 1

            ' Finding char1 at position p in the group's row gives (p + 8) * 4, which is bits 2 to
            ' 6 of the first code. For example, position 8 gives (8 + 8) * 4 = 64. If char1 is in
            ' no position, the slot keeps its earlier content.
            For index = 0 To 23
                If char1 = firstCharMap(group, index) Then
                    values(outPos) = (index + 8) * 4
                    Exit For
                End If
            Next

            ' A padding third character means the group had no second input character. char2 then
            ' carries only the first code's low two bits, as one of codes 65, 81, 103 or 119, and
            ' any code other than the first three is taken as the fourth.
            If char3 = 61 Then
                If char2 = 65 Then
                    index = 0
                ElseIf char2 = 81 Then
                    index = 1
                ElseIf char2 = 103 Then
                    index = 2
                Else
                    index = 3
                End If

                ' Encode orders the four fixed codes differently by group, and these formulas undo
                ' that order. Group 4 writes 103, 119, 65, 81 for bits 0 to 3, so code 65 first
                ' reads as 0 and 2 - 0 + 0 gives 2. Groups 2, 3 and 6 write 119, 103, 81, 65, so
                ' code 65 reads as 0 and 2 - 0 + (1 - 0) gives 3. Groups 0, 1 and 5 keep the plain
                ' order.
                If group = 4 Then
                    index = 2 - (index And 2) + (index And 1)
                ElseIf group = 2 Or group = 3 Or group = 6 Then
                    index = 2 - (index And 2) + (1 - (index And 1))
                End If

                values(outPos) = values(outPos) + index
            Else
                ' Otherwise char2 is found in secondCharMap, whose position mixes the first code's
                ' low bits with the second code's upper field. The position found stays in index
                ' because the next step takes the second code's upper bits from it.
                For index = 0 To 23
                    If char2 = secondCharMap(group, index) Then
                        values(outPos) = values(outPos) + CInt(index / 6)
                        Exit For
                    End If
                Next
            End If

            '*******************Second Character****************************************************

            'Check for end of string padding
            If group = 6 OrElse char3 = 61 Then
                Exit For
            End If

            ' Reached only on the non-padded path, so index is still the secondCharMap position.
            outPos = outPos + 1

            ' index Mod 6 is the second code's bits 4 to 6 minus 2, as Encode packed it, so adding
            ' 2 and multiplying by 16 puts those bits back. Position 8 gives 8 Mod 6 = 2 and (2 +
            ' 2) * 16 = 64, which matches (66 And 112) for a second code of 66.
            values(outPos) = (index Mod 6 + 2) * 16

            ' Encode uses thirdCharPadMap only for group 1 or 2 with no third input character. Its
            ' position is the second code's low four bits, added here unchanged.
            If char4 = 61 And (group = 1 Or group = 2) Then
                For index = 0 To 15
                    If char3 = thirdCharPadMap(group - 1, index) Then
                        values(outPos) = values(outPos) + index
                        Exit For
                    End If
                Next
            Else
                ' In the full table the low bit of the position holds bit 6 of the third code.
                ' That position stays in index for the third code's first part below.
                For index = 0 To 31
                    If char3 = thirdCharMap(group, index) Then
                        values(outPos) = values(outPos) + CInt(index / 2)
                        Exit For
                    End If
                Next
            End If

            '*******************Third Character****************************************************

            'Check for end of string padding
            If char4 = 61 Then Exit For

            ' Reached only when the fourth character is not padding, which means Encode had a
            ' third input character.
            outPos = outPos + 1

            ' The low bit of the thirdCharMap position found above is weighted by 32 here.
            values(outPos) = (index And 1) * 32

            ' Encode wrote position (third code And 63) - 32, so 32 is added back to the position
            ' found. A third code of 40 has bit 6 clear, which gives 0 from the line above and
            ' position 40 - 32 = 8, and 0 + 8 + 32 rebuilds 40.
            For index = 0 To 63
                If char4 = fourthCharMap(group, index) Then
                    values(outPos) = values(outPos) + index + 32
                    Exit For
                End If
            Next
        Next

        ' Cleared again because the result was also the early-exit value above and is now rebuilt
        ' from values.
        Decode = String.Empty

        For index = 1 To outPos
            ' A value of 64 is replaced by whatever StringResolver.GetString returns for that id
            ' rather than by Chr(64). Every other value becomes the character with that code.
            If values(index) = 64 Then
                Decode &= StringResolver.GetString(1733382351)
            Else
                Decode &= Chr(values(index))
            End If
        Next

    End Function

    'Encode a string into the Base64 like form read by Decode
    Public Function Encode(ByVal source As String) As String
        ' Encode copies each input character code into codes, then turns each three codes into
        ' four output codes stored in output. outPos starts at -1 and is raised before each store,
        ' so output fills from index 0. groupCount rounds up: 7 characters give 1 + 6 \ 3 = 3
        ' groups, the last holding one character plus two paddings. The group number is the table
        ' row, as in Decode.
        Dim index, group As Integer
        Dim outPos, second, third As Integer
        Dim output() As Integer
        Dim length, offset As Integer
        Dim codes(19) As Integer
        ' 29 slots, enough for seven groups of four output codes.
        ReDim output(28)
        Dim first, groupCount As Integer

        InitMaps()

        length = Len(source)
        ' With an empty source outPos stays -1, so the copy loop at the end runs zero times and
        ' Encode returns an empty string.
        outPos = -1
        If length <> 0 Then
            groupCount = 1 + (length - 1) \ 3
            ' codes holds 20 entries, indexed from 0, one per input character.
            For index = 1 To length
                codes(index - 1) = Asc(Mid(source, index, 1))
            Next

            For group = 0 To groupCount - 1
                offset = 3 * group
                first = codes(offset)
                ' A missing second or third character is set to 0, and 0 later selects padding. An
                ' input character whose code is 0 therefore takes the same path as a missing one.
                If offset + 2 <= length Then
                    second = codes(offset + 1)
                    If offset + 3 <= length Then
                        third = codes(offset + 2)
                    Else
                        third = 0
                    End If
                Else
                    second = 0
                    third = 0
                End If

                outPos = outPos + 1
                ' Only bits 2 to 6 of the first code are used here, and bit 7 is dropped. Code 65
                ' gives (65 And 124) / 4 - 8 = 64 / 4 - 8 = 8, so position 8 of the group's row.
                index = firstCharMap(group, CInt((first And 124) / 4) - 8)
                output(outPos) = index
                ' The first code's low two bits go into the second output character.
                index = first And 3
                ' With no second character, the two low bits alone pick one of four fixed codes,
                ' in an order set by the group that Decode reverses. Both later output characters
                ' then become padding.
                If second = 0 Then
                    If group = 2 Or group = 3 Or group = 6 Then
                        If index = 0 Then
                            index = 119
                        ElseIf index = 1 Then
                            index = 103
                        ElseIf index = 2 Then
                            index = 81
                        ElseIf index = 3 Then
                            index = 65
                        End If
                    ElseIf group = 4 Then
                        If index = 0 Then
                            index = 103
                        ElseIf index = 1 Then
                            index = 119
                        ElseIf index = 2 Then
                            index = 65
                        ElseIf index = 3 Then
                            index = 81
                        End If
                    Else
                        If index = 0 Then
                            index = 65
                        ElseIf index = 1 Then
                            index = 81
                        ElseIf index = 2 Then
                            index = 103
                        ElseIf index = 3 Then
                            index = 119
                        End If
                    End If
                Else
                    ' First code 65 has low bits 1, and second code 66 gives (66 And 112) / 16 =
                    ' 4, so the position is 1 * 6 + 4 - 2 = 8.
                    index = index * 6
                    index = index + CInt((second And 112) / 16) - 2
                    index = secondCharMap(group, index)
                End If

                outPos = outPos + 1
                output(outPos) = index
                ' Padding in the third place tells Decode that the group had only one input
                ' character.
                If second = 0 Then
                    index = 61
                ElseIf third = 0 And (group = 1 Or group = 2) Then
                    index = second And 15
                    index = thirdCharPadMap(group - 1, index)
                Else
                    ' The second code's low four bits are doubled and bit 6 of the third code is
                    ' added. Second code 66 and third code 97 give 2 * 2 + 1 = 5.
                    index = CInt((second And 15) * 2 + (third And 64) / 64)
                    index = thirdCharMap(group, index)
                End If
                outPos = outPos + 1
                output(outPos) = index

                ' With no third character the fourth output is padding, which makes Decode stop
                ' after this group's second code.
                If third = 0 Then
                    index = 61
                Else
                    ' Bits 0 to 5 of the third code minus 32, so a code of 40 gives position 8 and
                    ' the largest position written is 31.
                    index = (third And 63) - 32
                    index = fourthCharMap(group, index)
                End If
                outPos = outPos + 1
                output(outPos) = index
            Next
        End If

        ' Each stored output code becomes one character, in order from index 0 to outPos.
        Encode = String.Empty
        For index = 0 To outPos
            Encode &= Chr(output(index))
        Next

        Return Encode

    End Function

End Module
