''' <summary>
''' Reference table of 480 rows, one per benchmark test case, built in full by the constructor. The
''' class declares nothing but the field and New, so the data is read straight from the public
''' j30opt field. Each instance builds its own copy; nothing is shared between instances.
''' </summary>
Public Class clsJ30opt
    ''' <summary>
    ''' The upper bound 479 gives 480 slots, indices 0 to 479. Each slot holds its own four-element
    ''' Single array: (0) group 1 to 48, (1) instance 1 to 10, (2) best known project duration, (3)
    ''' solve time. Rows are stored group-major, so index = (group - 1) * 10 + (instance - 1). For
    ''' example, group 29, instance 8 is 28 * 10 + 7 = 287. The reverse is group = index \ 10 + 1
    ''' and instance = index Mod 10 + 1. Reordering rows breaks any lookup that computes the index
    ''' instead of scanning columns 0 and 1.
    ''' </summary>
    Public j30opt(479)() As Single

    ''' <summary>
    ''' Fills every slot from 0 to 479 exactly once, and each (group, instance) pair appears exactly
    ''' once. A slot that no line assigns stays Nothing, and reading j30opt(i)(2) on it throws
    ''' NullReferenceException. Across the whole table, column 2 runs from 34 (index 156) to 129
    ''' (index 445), and column 3 runs from 0 to 7208.9 (index 120).
    ''' </summary>
    Sub New()

        ' Every row follows the same three-step pattern. Dim allocates four zeroed Singles, the
        ' colon-separated assignments fill all four, and the next line stores the reference in the
        ' slot whose index equals the variable's suffix. When editing, keep the suffix, the slot
        ' index and the (group, instance) pair in agreement. Otherwise one slot is written twice
        ' and another is left Nothing.
        Dim item0(3) As Single
        ' Group 1 fills indices 0 to 9. Durations run from 39 to 62, and the largest solve time is
        ' 0.64 at index 3.
        item0(0) = 1 : item0(1) = 1 : item0(2) = 43 : item0(3) = 0.3
        ' The slot receives a reference to item0's array, not a copy of its four values, so the
        ' array outlives the local name when New returns. Any later write through item0 in this
        ' constructor, or through j30opt(0) by a caller, changes this same row.
        j30opt(0) = item0
        ' Group 1, instance 2 lands on (1 - 1) * 10 + (2 - 1) = 1, which is why this row is stored
        ' in slot 1. Each row needs its own local name because Visual Basic rejects a second Dim
        ' of the same name in one block.
        Dim item1(3) As Single
        ' Rows 1 and 2 both hold duration 47, so a search on column 2 alone finds two rows in
        ' group 1. Only columns 0 and 1 together, or the computed index, pick out one of them.
        item1(0) = 1 : item1(1) = 2 : item1(2) = 47 : item1(3) = 0.11
        j30opt(1) = item1
        Dim item2(3) As Single
        ' Columns 0 to 2 hold whole numbers far below 2^24, so Single stores them exactly.
        ' Converting them with CInt, or comparing them with an Integer, gives back exactly the
        ' number written here.
        item2(0) = 1 : item2(1) = 3 : item2(2) = 47 : item2(3) = 0.12
        j30opt(2) = item2
        Dim item3(3) As Single
        ' Instance 4 maps to (1 - 1) * 10 + (4 - 1) = 3. The ten durations of group 1 sum to 493,
        ' a mean of 49.3 per row, and this row's 62 is the group maximum.
        item3(0) = 1 : item3(1) = 4 : item3(2) = 62 : item3(3) = 0.64
        j30opt(3) = item3
        Dim item4(3) As Single
        ' Index 4 holds 39, the smallest duration in group 1, yet its 0.48 is the second largest
        ' solve time in the group. Within a group, a short duration does not mean a short time.
        item4(0) = 1 : item4(1) = 5 : item4(2) = 39 : item4(3) = 0.48
        j30opt(4) = item4
        Dim item5(3) As Single
        item5(0) = 1 : item5(1) = 6 : item5(2) = 48 : item5(3) = 0.04
        j30opt(5) = item5
        Dim item6(3) As Single
        ' 0.01 is the smallest nonzero solve time anywhere in the table. As a Single it is about
        ' 0.00999999977648258, slightly under 0.01, so j30opt(6)(3) >= 0.01 against a Double
        ' literal is False, while a comparison with 0.01F is True.
        item6(0) = 1 : item6(1) = 7 : item6(2) = 60 : item6(3) = 0.01
        j30opt(6) = item6
        Dim item7(3) As Single
        item7(0) = 1 : item7(1) = 8 : item7(2) = 53 : item7(3) = 0.03
        j30opt(7) = item7
        Dim item8(3) As Single
        ' The 0.1 here reads back as 0.100000001490116 when widened to Double, slightly above 0.1.
        ' That is the opposite direction from the rounding of 0.01, so the sign of the stored
        ' error changes from value to value.
        item8(0) = 1 : item8(1) = 9 : item8(2) = 49 : item8(3) = 0.1
        j30opt(8) = item8
        Dim item9(3) As Single
        ' Instance 10 always yields a final digit of 9, here (1 - 1) * 10 + 9 = 9. Read back, 9 \
        ' 10 + 1 = 1 and 9 Mod 10 + 1 = 10, which matches the pair in columns 0 and 1.
        item9(0) = 1 : item9(1) = 10 : item9(2) = 45 : item9(3) = 0.04
        j30opt(9) = item9
        ' Group 2 fills indices 10 to 19. Durations run from 38 to 54, and no solve time exceeds
        ' 0.04.
        Dim item10(3) As Single
        ' Slot 10 opens group 2, and the reverse formula agrees: 10 \ 10 + 1 = 2 and 10 Mod 10 + 1
        ' = 1. The 38 here is the group minimum, and the ten durations of group 2 sum to 471.
        item10(0) = 2 : item10(1) = 1 : item10(2) = 38 : item10(3) = 0.02
        j30opt(10) = item10
        Dim item11(3) As Single
        item11(0) = 2 : item11(1) = 2 : item11(2) = 51 : item11(3) = 0.02
        j30opt(11) = item11
        Dim item12(3) As Single
        ' Group 2 repeats durations heavily: 43 at indices 12, 13 and 19, 51 at 11 and 14, 47 at
        ' 15 and 16, and 54 at 17 and 18. Only the 38 at index 10 appears once in the group.
        item12(0) = 2 : item12(1) = 3 : item12(2) = 43 : item12(3) = 0.01
        j30opt(12) = item12
        Dim item13(3) As Single
        item13(0) = 2 : item13(1) = 4 : item13(2) = 43 : item13(3) = 0.02
        j30opt(13) = item13
        Dim item14(3) As Single
        item14(0) = 2 : item14(1) = 5 : item14(2) = 51 : item14(3) = 0.02
        j30opt(14) = item14
        Dim item15(3) As Single
        item15(0) = 2 : item15(1) = 6 : item15(2) = 47 : item15(3) = 0.01
        j30opt(15) = item15
        Dim item16(3) As Single
        item16(0) = 2 : item16(1) = 7 : item16(2) = 47 : item16(3) = 0.01
        j30opt(16) = item16
        Dim item17(3) As Single
        item17(0) = 2 : item17(1) = 8 : item17(2) = 54 : item17(3) = 0.03
        j30opt(17) = item17
        Dim item18(3) As Single
        item18(0) = 2 : item18(1) = 9 : item18(2) = 54 : item18(3) = 0.03
        j30opt(18) = item18
        Dim item19(3) As Single
        ' Index 19 is (2 - 1) * 10 + 9. Its time of 0.04 is the group's top value, even though its
        ' duration of 43 also appears at indices 12 and 13 with 0.01 and 0.02.
        item19(0) = 2 : item19(1) = 10 : item19(2) = 43 : item19(3) = 0.04
        j30opt(19) = item19
        ' Group 3 fills indices 20 to 29. Durations run from 40 to 98, the 98 at index 23, and no
        ' solve time exceeds 0.05.
        Dim item20(3) As Single
        ' Group 3's durations sum to 600, a mean of exactly 60. Setting aside the 98 at index 23,
        ' the largest is this row's 72.
        item20(0) = 3 : item20(1) = 1 : item20(2) = 72 : item20(3) = 0.01
        j30opt(20) = item20
        Dim item21(3) As Single
        item21(0) = 3 : item21(1) = 2 : item21(2) = 40 : item21(3) = 0.03
        j30opt(21) = item21
        Dim item22(3) As Single
        item22(0) = 3 : item22(1) = 3 : item22(2) = 57 : item22(3) = 0.02
        j30opt(22) = item22
        Dim item23(3) As Single
        ' The 98 sits 26 above the group's second largest duration and 58 above its smallest, the
        ' 40 at index 21. Any average over group 3 is pulled up by this single row, while its
        ' solve time of 0.01 is the group's lowest.
        item23(0) = 3 : item23(1) = 4 : item23(2) = 98 : item23(3) = 0.01
        j30opt(23) = item23
        Dim item24(3) As Single
        item24(0) = 3 : item24(1) = 5 : item24(2) = 53 : item24(3) = 0.05
        j30opt(24) = item24
        Dim item25(3) As Single
        item25(0) = 3 : item25(1) = 6 : item25(2) = 54 : item25(3) = 0.01
        j30opt(25) = item25
        Dim item26(3) As Single
        item26(0) = 3 : item26(1) = 7 : item26(2) = 48 : item26(3) = 0.02
        j30opt(26) = item26
        Dim item27(3) As Single
        item27(0) = 3 : item27(1) = 8 : item27(2) = 54 : item27(3) = 0.01
        j30opt(27) = item27
        Dim item28(3) As Single
        item28(0) = 3 : item28(1) = 9 : item28(2) = 65 : item28(3) = 0.04
        j30opt(28) = item28
        Dim item29(3) As Single
        item29(0) = 3 : item29(1) = 10 : item29(2) = 59 : item29(3) = 0.02
        j30opt(29) = item29
        ' Group 4 fills indices 30 to 39. Durations run from 38 to 60. Solve times are 0.01 except
        ' index 36, which is 0.
        Dim item30(3) As Single
        ' Group 4's durations sum to 514, a mean of 51.4. Index 30 comes from (4 - 1) * 10 + 0.
        item30(0) = 4 : item30(1) = 1 : item30(2) = 49 : item30(3) = 0.01
        j30opt(30) = item30
        Dim item31(3) As Single
        item31(0) = 4 : item31(1) = 2 : item31(2) = 60 : item31(3) = 0.01
        j30opt(31) = item31
        Dim item32(3) As Single
        item32(0) = 4 : item32(1) = 3 : item32(2) = 47 : item32(3) = 0.01
        j30opt(32) = item32
        Dim item33(3) As Single
        item33(0) = 4 : item33(1) = 4 : item33(2) = 57 : item33(3) = 0.01
        j30opt(33) = item33
        Dim item34(3) As Single
        item34(0) = 4 : item34(1) = 5 : item34(2) = 59 : item34(3) = 0.01
        j30opt(34) = item34
        Dim item35(3) As Single
        item35(0) = 4 : item35(1) = 6 : item35(2) = 45 : item35(3) = 0.01
        j30opt(35) = item35
        Dim item36(3) As Single
        ' A solve time of 0 is stored exactly, unlike 0.01, so an equality test against 0 finds
        ' this row. Dividing a Single by this column gives Infinity or NaN instead of an
        ' exception, because floating-point division by zero does not throw in .NET.
        item36(0) = 4 : item36(1) = 7 : item36(2) = 56 : item36(3) = 0
        j30opt(36) = item36
        Dim item37(3) As Single
        item37(0) = 4 : item37(1) = 8 : item37(2) = 55 : item37(3) = 0.01
        j30opt(37) = item37
        Dim item38(3) As Single
        ' Index 38 holds 38, the smallest duration in group 4. The largest, 60, is at index 31,
        ' and a mean of 51.4 falls between them.
        item38(0) = 4 : item38(1) = 9 : item38(2) = 38 : item38(3) = 0.01
        j30opt(38) = item38
        Dim item39(3) As Single
        item39(0) = 4 : item39(1) = 10 : item39(2) = 48 : item39(3) = 0.01
        j30opt(39) = item39
        ' Group 5 fills indices 40 to 49. Durations run from 49 to 82. Solve times reach 37.06 at
        ' index 46 and 34.63 at index 43, against 0.64 or less in groups 1 to 4.
        Dim item40(3) As Single
        ' Index 40 = (5 - 1) * 10 + 0. The ten solve times of group 5 sum to 103.46, and its
        ' durations sum to 676, a mean of 67.6.
        item40(0) = 5 : item40(1) = 1 : item40(2) = 53 : item40(3) = 2.81
        j30opt(40) = item40
        Dim item41(3) As Single
        item41(0) = 5 : item41(1) = 2 : item41(2) = 82 : item41(3) = 2.21
        j30opt(41) = item41
        Dim item42(3) As Single
        item42(0) = 5 : item42(1) = 3 : item42(2) = 76 : item42(3) = 3.06
        j30opt(42) = item42
        Dim item43(3) As Single
        ' Index 43 = (5 - 1) * 10 + (4 - 1). Sorted, group 5's durations run 49, 53, 63, 64, 67,
        ' 70, 76, 76, 76, 82, so this 63 is the third smallest. The group's two slowest rows hold
        ' different durations, 63 here and 76 at index 46.
        item43(0) = 5 : item43(1) = 4 : item43(2) = 63 : item43(3) = 34.63
        j30opt(43) = item43
        Dim item44(3) As Single
        ' 0.17 is the only solve time under 1 in group 5. The duration of 76 also appears at
        ' indices 42 and 46, whose times are 3.06 and 37.06.
        item44(0) = 5 : item44(1) = 5 : item44(2) = 76 : item44(3) = 0.17
        j30opt(44) = item44
        Dim item45(3) As Single
        item45(0) = 5 : item45(1) = 6 : item45(2) = 64 : item45(3) = 10.32
        j30opt(45) = item45
        Dim item46(3) As Single
        ' The 37.06 here is about 218 times the 0.17 at index 44, although both rows hold a
        ' duration of 76. Column 3 cannot be predicted from column 2.
        item46(0) = 5 : item46(1) = 7 : item46(2) = 76 : item46(3) = 37.06
        j30opt(46) = item46
        Dim item47(3) As Single
        item47(0) = 5 : item47(1) = 8 : item47(2) = 67 : item47(3) = 4.33
        j30opt(47) = item47
        Dim item48(3) As Single
        ' Index 48 holds 49, the smallest duration in group 5, with a time of 6.03, the fourth
        ' largest in the group.
        item48(0) = 5 : item48(1) = 9 : item48(2) = 49 : item48(3) = 6.03
        j30opt(48) = item48
        Dim item49(3) As Single
        item49(0) = 5 : item49(1) = 10 : item49(2) = 70 : item49(3) = 2.84
        j30opt(49) = item49
        ' Group 6 fills indices 50 to 59. Durations run from 37 to 67, and the largest solve time
        ' is 2.46 at index 53.
        Dim item50(3) As Single
        item50(0) = 6 : item50(1) = 1 : item50(2) = 59 : item50(3) = 0.4
        j30opt(50) = item50
        Dim item51(3) As Single
        ' Index 51 shares duration 51 with index 58, whose time is 0.23 against 1.44 here. Sorted,
        ' group 6's durations run 37, 39, 42, 46, 48, 51, 51, 59, 61, 67.
        item51(0) = 6 : item51(1) = 2 : item51(2) = 51 : item51(3) = 1.44
        j30opt(51) = item51
        Dim item52(3) As Single
        item52(0) = 6 : item52(1) = 3 : item52(2) = 48 : item52(3) = 0.37
        j30opt(52) = item52
        Dim item53(3) As Single
        ' Index 53 = (6 - 1) * 10 + 3. Its 42 is the third smallest duration in group 6, yet it
        ' has the group's largest time, while the group maximum of 67 at index 54 records only
        ' 0.1.
        item53(0) = 6 : item53(1) = 4 : item53(2) = 42 : item53(3) = 2.46
        j30opt(53) = item53
        Dim item54(3) As Single
        item54(0) = 6 : item54(1) = 5 : item54(2) = 67 : item54(3) = 0.1
        j30opt(54) = item54
        Dim item55(3) As Single
        ' Index 55 holds 37, the smallest duration in group 6, with a time of 0.04. That is the
        ' group's lowest time, shared with no other row.
        item55(0) = 6 : item55(1) = 6 : item55(2) = 37 : item55(3) = 0.04
        j30opt(55) = item55
        Dim item56(3) As Single
        item56(0) = 6 : item56(1) = 7 : item56(2) = 46 : item56(3) = 0.23
        j30opt(56) = item56
        Dim item57(3) As Single
        item57(0) = 6 : item57(1) = 8 : item57(2) = 39 : item57(3) = 0.36
        j30opt(57) = item57
        Dim item58(3) As Single
        item58(0) = 6 : item58(1) = 9 : item58(2) = 51 : item58(3) = 0.23
        j30opt(58) = item58
        Dim item59(3) As Single
        item59(0) = 6 : item59(1) = 10 : item59(2) = 61 : item59(3) = 0.57
        j30opt(59) = item59
        ' Group 7 fills indices 60 to 69. Durations run from 35 to 60, and the largest solve time
        ' is 0.26 at index 64.
        Dim item60(3) As Single
        item60(0) = 7 : item60(1) = 1 : item60(2) = 55 : item60(3) = 0.01
        j30opt(60) = item60
        Dim item61(3) As Single
        item61(0) = 7 : item61(1) = 2 : item61(2) = 42 : item61(3) = 0.02
        j30opt(61) = item61
        Dim item62(3) As Single
        ' Group 7 has 42 at indices 61 and 62, and 44 at indices 63, 64 and 67. Only index 64
        ' among the 44s exceeds 0.02 in column 3.
        item62(0) = 7 : item62(1) = 3 : item62(2) = 42 : item62(3) = 0.03
        j30opt(62) = item62
        Dim item63(3) As Single
        item63(0) = 7 : item63(1) = 4 : item63(2) = 44 : item63(3) = 0.02
        j30opt(63) = item63
        Dim item64(3) As Single
        item64(0) = 7 : item64(1) = 5 : item64(2) = 44 : item64(3) = 0.26
        j30opt(64) = item64
        Dim item65(3) As Single
        ' Index 65 = (7 - 1) * 10 + 5 holds 35, the smallest duration in group 7.
        item65(0) = 7 : item65(1) = 6 : item65(2) = 35 : item65(3) = 0.02
        j30opt(65) = item65
        Dim item66(3) As Single
        item66(0) = 7 : item66(1) = 7 : item66(2) = 50 : item66(3) = 0.01
        j30opt(66) = item66
        Dim item67(3) As Single
        item67(0) = 7 : item67(1) = 8 : item67(2) = 44 : item67(3) = 0.01
        j30opt(67) = item67
        Dim item68(3) As Single
        item68(0) = 7 : item68(1) = 9 : item68(2) = 60 : item68(3) = 0.03
        j30opt(68) = item68
        Dim item69(3) As Single
        item69(0) = 7 : item69(1) = 10 : item69(2) = 49 : item69(3) = 0.16
        j30opt(69) = item69
        ' Group 8 fills indices 70 to 79. Durations run from 39 to 67. Solve times are 0.01 except
        ' index 73, which is 0.
        Dim item70(3) As Single
        item70(0) = 8 : item70(1) = 1 : item70(2) = 44 : item70(3) = 0.01
        j30opt(70) = item70
        Dim item71(3) As Single
        item71(0) = 8 : item71(1) = 2 : item71(2) = 51 : item71(3) = 0.01
        j30opt(71) = item71
        Dim item72(3) As Single
        item72(0) = 8 : item72(1) = 3 : item72(2) = 53 : item72(3) = 0.01
        j30opt(72) = item72
        Dim item73(3) As Single
        ' Index 73 = (8 - 1) * 10 + 3. A zero in column 3 is a real stored value, not an
        ' unassigned element, even though Dim also starts every element at 0. Only a whole missing
        ' row would show up as Nothing.
        item73(0) = 8 : item73(1) = 4 : item73(2) = 48 : item73(3) = 0
        j30opt(73) = item73
        Dim item74(3) As Single
        item74(0) = 8 : item74(1) = 5 : item74(2) = 58 : item74(3) = 0.01
        j30opt(74) = item74
        Dim item75(3) As Single
        item75(0) = 8 : item75(1) = 6 : item75(2) = 47 : item75(3) = 0.01
        j30opt(75) = item75
        Dim item76(3) As Single
        item76(0) = 8 : item76(1) = 7 : item76(2) = 41 : item76(3) = 0.01
        j30opt(76) = item76
        Dim item77(3) As Single
        item77(0) = 8 : item77(1) = 8 : item77(2) = 51 : item77(3) = 0.01
        j30opt(77) = item77
        Dim item78(3) As Single
        ' Group 8 puts its extremes next to each other: the minimum of 39 at index 78 and the
        ' maximum of 67 at index 79. An 8 at index 78 would show the reverse formula as 78 \ 10 +
        ' 1 = 8 and 78 Mod 10 + 1 = 9.
        item78(0) = 8 : item78(1) = 9 : item78(2) = 39 : item78(3) = 0.01
        j30opt(78) = item78
        Dim item79(3) As Single
        item79(0) = 8 : item79(1) = 10 : item79(2) = 67 : item79(3) = 0.01
        j30opt(79) = item79
        ' Group 9 fills indices 80 to 89. Durations run from 59 to 92, and the largest solve time
        ' is 423.46 at index 80.
        Dim item80(3) As Single
        ' Index 80 = (9 - 1) * 10 + 0. Group 9's times sum to 898.52, and the 423.46 here is about
        ' 47 percent of that. Near 423, Singles are spaced 2^-15 apart, about 0.0000305, so the
        ' stored value lies within about 0.000015 of 423.46.
        item80(0) = 9 : item80(1) = 1 : item80(2) = 83 : item80(3) = 423.46
        j30opt(80) = item80
        Dim item81(3) As Single
        ' Index 81 holds group 9's largest duration, 92, with 27.74, while the group's smallest,
        ' 59 at index 85, takes 29.45. Column 3 does not grow with column 2 here either.
        item81(0) = 9 : item81(1) = 2 : item81(2) = 92 : item81(3) = 27.74
        j30opt(81) = item81
        Dim item82(3) As Single
        item82(0) = 9 : item82(1) = 3 : item82(2) = 68 : item82(3) = 59.56
        j30opt(82) = item82
        Dim item83(3) As Single
        item83(0) = 9 : item83(1) = 4 : item83(2) = 71 : item83(3) = 91.77
        j30opt(83) = item83
        Dim item84(3) As Single
        item84(0) = 9 : item84(1) = 5 : item84(2) = 70 : item84(3) = 3.59
        j30opt(84) = item84
        Dim item85(3) As Single
        item85(0) = 9 : item85(1) = 6 : item85(2) = 59 : item85(3) = 29.45
        j30opt(85) = item85
        Dim item86(3) As Single
        ' The 144.04 at index 86 is the second largest time in group 9. Its duration of 63 is
        ' shared by index 88, whose time is 39.98.
        item86(0) = 9 : item86(1) = 7 : item86(2) = 63 : item86(3) = 144.04
        j30opt(86) = item86
        Dim item87(3) As Single
        item87(0) = 9 : item87(1) = 8 : item87(2) = 91 : item87(3) = 14.26
        j30opt(87) = item87
        Dim item88(3) As Single
        item88(0) = 9 : item88(1) = 9 : item88(2) = 63 : item88(3) = 39.98
        j30opt(88) = item88
        Dim item89(3) As Single
        ' Group 9's durations sum to 748, a mean of 74.8. The 64.67 at index 89 is the fourth
        ' largest time in the group, behind indices 80, 86 and 83.
        item89(0) = 9 : item89(1) = 10 : item89(2) = 88 : item89(3) = 64.67
        j30opt(89) = item89
        ' Group 10 fills indices 90 to 99. Durations run from 41 to 62, and the largest solve time
        ' is 11.1 at index 94.
        Dim item90(3) As Single
        ' Group 10 holds 41 at indices 94 and 99, with times 11.1 and 9.6, and 49 at indices 96
        ' and 98, with times 0.47 and 0.01.
        item90(0) = 10 : item90(1) = 1 : item90(2) = 42 : item90(3) = 2.51
        j30opt(90) = item90
        Dim item91(3) As Single
        item91(0) = 10 : item91(1) = 2 : item91(2) = 56 : item91(3) = 0.19
        j30opt(91) = item91
        Dim item92(3) As Single
        item92(0) = 10 : item92(1) = 3 : item92(2) = 62 : item92(3) = 8.22
        j30opt(92) = item92
        Dim item93(3) As Single
        item93(0) = 10 : item93(1) = 4 : item93(2) = 58 : item93(3) = 1.57
        j30opt(93) = item93
        Dim item94(3) As Single
        item94(0) = 10 : item94(1) = 5 : item94(2) = 41 : item94(3) = 11.1
        j30opt(94) = item94
        Dim item95(3) As Single
        item95(0) = 10 : item95(1) = 6 : item95(2) = 44 : item95(3) = 1.52
        j30opt(95) = item95
        Dim item96(3) As Single
        item96(0) = 10 : item96(1) = 7 : item96(2) = 49 : item96(3) = 0.47
        j30opt(96) = item96
        Dim item97(3) As Single
        item97(0) = 10 : item97(1) = 8 : item97(2) = 54 : item97(3) = 3.81
        j30opt(97) = item97
        Dim item98(3) As Single
        ' Index 98 has 0.01, the only time under 0.1 in group 10, although its duration of 49
        ' matches index 96, which takes 0.47.
        item98(0) = 10 : item98(1) = 9 : item98(2) = 49 : item98(3) = 0.01
        j30opt(98) = item98
        Dim item99(3) As Single
        item99(0) = 10 : item99(1) = 10 : item99(2) = 41 : item99(3) = 9.6
        j30opt(99) = item99
        ' Group 11 fills indices 100 to 109. Durations run from 36 to 81, and the largest solve
        ' time is 0.6 at index 103.
        Dim item100(3) As Single
        ' Group 11's largest duration is the 81 at index 102, with a time of only 0.02. Its
        ' largest time, at index 103, belongs to a duration of 63.
        item100(0) = 11 : item100(1) = 1 : item100(2) = 54 : item100(3) = 0.07
        j30opt(100) = item100
        Dim item101(3) As Single
        item101(0) = 11 : item101(1) = 2 : item101(2) = 56 : item101(3) = 0.14
        j30opt(101) = item101
        Dim item102(3) As Single
        item102(0) = 11 : item102(1) = 3 : item102(2) = 81 : item102(3) = 0.02
        j30opt(102) = item102
        Dim item103(3) As Single
        item103(0) = 11 : item103(1) = 4 : item103(2) = 63 : item103(3) = 0.6
        j30opt(103) = item103
        Dim item104(3) As Single
        item104(0) = 11 : item104(1) = 5 : item104(2) = 49 : item104(3) = 0.08
        j30opt(104) = item104
        Dim item105(3) As Single
        item105(0) = 11 : item105(1) = 6 : item105(2) = 44 : item105(3) = 0.02
        j30opt(105) = item105
        Dim item106(3) As Single
        ' 0.5 is a power of two, so Single stores it exactly, and it reads back as 0.5 at any
        ' precision. The 36 on this row is the smallest duration in group 11.
        item106(0) = 11 : item106(1) = 7 : item106(2) = 36 : item106(3) = 0.5
        j30opt(106) = item106
        Dim item107(3) As Single
        item107(0) = 11 : item107(1) = 8 : item107(2) = 62 : item107(3) = 0.01
        j30opt(107) = item107
        Dim item108(3) As Single
        item108(0) = 11 : item108(1) = 9 : item108(2) = 67 : item108(3) = 0.01
        j30opt(108) = item108
        Dim item109(3) As Single
        item109(0) = 11 : item109(1) = 10 : item109(2) = 38 : item109(3) = 0.02
        j30opt(109) = item109
        ' Group 12 fills indices 110 to 119. Durations run from 35 to 63. Solve times are 0.01
        ' except index 119, which is 0.
        Dim item110(3) As Single
        ' Group 12 holds 47 at indices 110 and 114. Its smallest duration, 35, is at index 117,
        ' and its largest, 63, at index 113.
        item110(0) = 12 : item110(1) = 1 : item110(2) = 47 : item110(3) = 0.01
        j30opt(110) = item110
        Dim item111(3) As Single
        item111(0) = 12 : item111(1) = 2 : item111(2) = 46 : item111(3) = 0.01
        j30opt(111) = item111
        Dim item112(3) As Single
        item112(0) = 12 : item112(1) = 3 : item112(2) = 37 : item112(3) = 0.01
        j30opt(112) = item112
        Dim item113(3) As Single
        item113(0) = 12 : item113(1) = 4 : item113(2) = 63 : item113(3) = 0.01
        j30opt(113) = item113
        Dim item114(3) As Single
        item114(0) = 12 : item114(1) = 5 : item114(2) = 47 : item114(3) = 0.01
        j30opt(114) = item114
        Dim item115(3) As Single
        item115(0) = 12 : item115(1) = 6 : item115(2) = 53 : item115(3) = 0.01
        j30opt(115) = item115
        Dim item116(3) As Single
        item116(0) = 12 : item116(1) = 7 : item116(2) = 55 : item116(3) = 0.01
        j30opt(116) = item116
        Dim item117(3) As Single
        item117(0) = 12 : item117(1) = 8 : item117(2) = 35 : item117(3) = 0.01
        j30opt(117) = item117
        Dim item118(3) As Single
        item118(0) = 12 : item118(1) = 9 : item118(2) = 52 : item118(3) = 0.01
        j30opt(118) = item118
        Dim item119(3) As Single
        ' Index 119 = (12 - 1) * 10 + 9. It is the third row so far whose time is exactly 0, after
        ' indices 36 and 73.
        item119(0) = 12 : item119(1) = 10 : item119(2) = 57 : item119(3) = 0
        j30opt(119) = item119
        ' Group 13 fills indices 120 to 129. Durations run from 58 to 106. Index 120 holds the
        ' largest solve time in the table, and four rows here exceed 900.
        Dim item120(3) As Single
        ' Single keeps about seven significant digits, so decimal times are stored approximately.
        ' 7208.9 becomes 7208.89990234375, and 0.3 at index 0 becomes 0.300000011920929. Printing
        ' at Double precision or comparing against a Double literal will show that gap.
        item120(0) = 13 : item120(1) = 1 : item120(2) = 58 : item120(3) = 7208.9
        j30opt(120) = item120
        Dim item121(3) As Single
        ' The times of group 13 sum to 14691.54, and the 7208.9 at index 120 alone is about 49
        ' percent of that. Above 1000, the whole table holds only indices 120, 121, 124 and 125.
        item121(0) = 13 : item121(1) = 2 : item121(2) = 62 : item121(3) = 1409.73
        j30opt(121) = item121
        Dim item122(3) As Single
        item122(0) = 13 : item122(1) = 3 : item122(2) = 76 : item122(3) = 178.05
        j30opt(122) = item122
        Dim item123(3) As Single
        item123(0) = 13 : item123(1) = 4 : item123(2) = 72 : item123(3) = 48.57
        j30opt(123) = item123
        Dim item124(3) As Single
        ' 3329.75 is stored exactly, because 0.75 is 3/4 and the whole value needs only 14
        ' significant bits. Read back at Double precision, it shows no rounding gap, unlike
        ' 7208.9.
        item124(0) = 13 : item124(1) = 5 : item124(2) = 67 : item124(3) = 3329.75
        j30opt(124) = item124
        Dim item125(3) As Single
        item125(0) = 13 : item125(1) = 6 : item125(2) = 64 : item125(3) = 1114.68
        j30opt(125) = item125
        Dim item126(3) As Single
        item126(0) = 13 : item126(1) = 7 : item126(2) = 77 : item126(3) = 151.06
        j30opt(126) = item126
        Dim item127(3) As Single
        ' Index 127 has the largest duration in group 13, 106, yet the group's smallest time,
        ' 23.8. Index 120 holds the group's smallest duration, 58, and its largest time, so within
        ' this group the order of column 3 runs against column 2 at both ends.
        item127(0) = 13 : item127(1) = 8 : item127(2) = 106 : item127(3) = 23.8
        j30opt(127) = item127
        Dim item128(3) As Single
        item128(0) = 13 : item128(1) = 9 : item128(2) = 71 : item128(3) = 239.17
        j30opt(128) = item128
        Dim item129(3) As Single
        ' Index 129 shares duration 64 with index 125, whose time is 1114.68 against 987.83 here.
        ' A lookup by duration in group 13 again needs column 1 to tell them apart.
        item129(0) = 13 : item129(1) = 10 : item129(2) = 64 : item129(3) = 987.83
        j30opt(129) = item129
        ' Group 14 fills indices 130 to 139. Durations run from 35 to 61, and the largest solve
        ' time is 106.3 at index 133.
        Dim item130(3) As Single
        item130(0) = 14 : item130(1) = 1 : item130(2) = 50 : item130(3) = 7.23
        j30opt(130) = item130
        Dim item131(3) As Single
        item131(0) = 14 : item131(1) = 2 : item131(2) = 53 : item131(3) = 11.69
        j30opt(131) = item131
        Dim item132(3) As Single
        item132(0) = 14 : item132(1) = 3 : item132(2) = 58 : item132(3) = 1.74
        j30opt(132) = item132
        Dim item133(3) As Single
        ' Index 133 = (14 - 1) * 10 + 3. Its duration of 50 also appears at indices 130 and 136,
        ' with times 7.23 and 41.86, while this row takes 106.3.
        item133(0) = 14 : item133(1) = 4 : item133(2) = 50 : item133(3) = 106.3
        j30opt(133) = item133
        Dim item134(3) As Single
        item134(0) = 14 : item134(1) = 5 : item134(2) = 52 : item134(3) = 0.2
        j30opt(134) = item134
        Dim item135(3) As Single
        ' 0.75 is exact in Single. The 35 on this row is group 14's smallest duration, and its
        ' largest, 61, is at index 139 with a time of 0.1.
        item135(0) = 14 : item135(1) = 6 : item135(2) = 35 : item135(3) = 0.75
        j30opt(135) = item135
        Dim item136(3) As Single
        item136(0) = 14 : item136(1) = 7 : item136(2) = 50 : item136(3) = 41.86
        j30opt(136) = item136
        Dim item137(3) As Single
        ' 0.05 is stored as about 0.0500000007450581, slightly above 0.05. That differs in
        ' direction from 0.01, which is stored slightly below.
        item137(0) = 14 : item137(1) = 8 : item137(2) = 54 : item137(3) = 0.05
        j30opt(137) = item137
        Dim item138(3) As Single
        item138(0) = 14 : item138(1) = 9 : item138(2) = 46 : item138(3) = 50.09
        j30opt(138) = item138
        Dim item139(3) As Single
        item139(0) = 14 : item139(1) = 10 : item139(2) = 61 : item139(3) = 0.1
        j30opt(139) = item139
        ' Group 15 fills indices 140 to 149. Durations run from 46 to 67, and the largest solve
        ' time is 25.41 at index 147.
        Dim item140(3) As Single
        item140(0) = 15 : item140(1) = 1 : item140(2) = 46 : item140(3) = 0.01
        j30opt(140) = item140
        Dim item141(3) As Single
        item141(0) = 15 : item141(1) = 2 : item141(2) = 47 : item141(3) = 0.01
        j30opt(141) = item141
        Dim item142(3) As Single
        item142(0) = 15 : item142(1) = 3 : item142(2) = 48 : item142(3) = 0.03
        j30opt(142) = item142
        Dim item143(3) As Single
        item143(0) = 15 : item143(1) = 4 : item143(2) = 48 : item143(3) = 0.01
        j30opt(143) = item143
        Dim item144(3) As Single
        ' Only two times in group 15 exceed 1: the 7.57 here at index 144 and the 25.41 at index
        ' 147. All the others lie between 0.01 and 0.03.
        item144(0) = 15 : item144(1) = 5 : item144(2) = 58 : item144(3) = 7.57
        j30opt(144) = item144
        Dim item145(3) As Single
        ' Index 145 holds 67, the largest duration in group 15, with a time of 0.02. Group 15
        ' repeats 47 at indices 141 and 146, and 48 at 142 and 143.
        item145(0) = 15 : item145(1) = 6 : item145(2) = 67 : item145(3) = 0.02
        j30opt(145) = item145
        Dim item146(3) As Single
        item146(0) = 15 : item146(1) = 7 : item146(2) = 47 : item146(3) = 0.01
        j30opt(146) = item146
        Dim item147(3) As Single
        item147(0) = 15 : item147(1) = 8 : item147(2) = 50 : item147(3) = 25.41
        j30opt(147) = item147
        Dim item148(3) As Single
        item148(0) = 15 : item148(1) = 9 : item148(2) = 54 : item148(3) = 0.01
        j30opt(148) = item148
        Dim item149(3) As Single
        item149(0) = 15 : item149(1) = 10 : item149(2) = 65 : item149(3) = 0.01
        j30opt(149) = item149
        ' Group 16 fills indices 150 to 159. Durations run from 34 to 51, the 34 at index 156
        ' being the smallest in the table. Every solve time is 0.01.
        Dim item150(3) As Single
        ' Group 16 holds 51 at four indices, 150, 154, 155 and 159. Its durations sum to 457, a
        ' mean of 45.7.
        item150(0) = 16 : item150(1) = 1 : item150(2) = 51 : item150(3) = 0.01
        j30opt(150) = item150
        Dim item151(3) As Single
        item151(0) = 16 : item151(1) = 2 : item151(2) = 48 : item151(3) = 0.01
        j30opt(151) = item151
        Dim item152(3) As Single
        item152(0) = 16 : item152(1) = 3 : item152(2) = 36 : item152(3) = 0.01
        j30opt(152) = item152
        Dim item153(3) As Single
        item153(0) = 16 : item153(1) = 4 : item153(2) = 47 : item153(3) = 0.01
        j30opt(153) = item153
        Dim item154(3) As Single
        item154(0) = 16 : item154(1) = 5 : item154(2) = 51 : item154(3) = 0.01
        j30opt(154) = item154
        Dim item155(3) As Single
        item155(0) = 16 : item155(1) = 6 : item155(2) = 51 : item155(3) = 0.01
        j30opt(155) = item155
        Dim item156(3) As Single
        ' Index 156 = (16 - 1) * 10 + (7 - 1). In reverse, 156 \ 10 + 1 = 16 and 156 Mod 10 + 1 =
        ' 7.
        item156(0) = 16 : item156(1) = 7 : item156(2) = 34 : item156(3) = 0.01
        j30opt(156) = item156
        Dim item157(3) As Single
        item157(0) = 16 : item157(1) = 8 : item157(2) = 44 : item157(3) = 0.01
        j30opt(157) = item157
        Dim item158(3) As Single
        item158(0) = 16 : item158(1) = 9 : item158(2) = 44 : item158(3) = 0.01
        j30opt(158) = item158
        Dim item159(3) As Single
        item159(0) = 16 : item159(1) = 10 : item159(2) = 51 : item159(3) = 0.01
        j30opt(159) = item159
        ' Group 17 fills indices 160 to 169. Durations run from 47 to 68, and the largest solve
        ' time is 0.4 at index 160.
        Dim item160(3) As Single
        ' 0.4 is stored as about 0.400000005960464. The largest duration in group 17 is the 68 at
        ' index 161, which takes only 0.02.
        item160(0) = 17 : item160(1) = 1 : item160(2) = 64 : item160(3) = 0.4
        j30opt(160) = item160
        Dim item161(3) As Single
        item161(0) = 17 : item161(1) = 2 : item161(2) = 68 : item161(3) = 0.02
        j30opt(161) = item161
        Dim item162(3) As Single
        item162(0) = 17 : item162(1) = 3 : item162(2) = 60 : item162(3) = 0.01
        j30opt(162) = item162
        Dim item163(3) As Single
        item163(0) = 17 : item163(1) = 4 : item163(2) = 49 : item163(3) = 0.04
        j30opt(163) = item163
        Dim item164(3) As Single
        item164(0) = 17 : item164(1) = 5 : item164(2) = 47 : item164(3) = 0.06
        j30opt(164) = item164
        Dim item165(3) As Single
        item165(0) = 17 : item165(1) = 6 : item165(2) = 63 : item165(3) = 0.01
        j30opt(165) = item165
        Dim item166(3) As Single
        item166(0) = 17 : item166(1) = 7 : item166(2) = 57 : item166(3) = 0.05
        j30opt(166) = item166
        Dim item167(3) As Single
        item167(0) = 17 : item167(1) = 8 : item167(2) = 61 : item167(3) = 0.04
        j30opt(167) = item167
        Dim item168(3) As Single
        item168(0) = 17 : item168(1) = 9 : item168(2) = 48 : item168(3) = 0.01
        j30opt(168) = item168
        Dim item169(3) As Single
        item169(0) = 17 : item169(1) = 10 : item169(2) = 66 : item169(3) = 0.01
        j30opt(169) = item169
        ' Group 18 fills indices 170 to 179. Durations run from 47 to 70, and no solve time
        ' exceeds 0.03.
        Dim item170(3) As Single
        item170(0) = 18 : item170(1) = 1 : item170(2) = 53 : item170(3) = 0.01
        j30opt(170) = item170
        Dim item171(3) As Single
        item171(0) = 18 : item171(1) = 2 : item171(2) = 55 : item171(3) = 0.01
        j30opt(171) = item171
        Dim item172(3) As Single
        item172(0) = 18 : item172(1) = 3 : item172(2) = 56 : item172(3) = 0.01
        j30opt(172) = item172
        Dim item173(3) As Single
        ' Index 173 holds 70, the maximum of group 18, and its smallest duration, 47, is at index
        ' 178. The 52 appears twice, at indices 174 and 177.
        item173(0) = 18 : item173(1) = 4 : item173(2) = 70 : item173(3) = 0.01
        j30opt(173) = item173
        Dim item174(3) As Single
        item174(0) = 18 : item174(1) = 5 : item174(2) = 52 : item174(3) = 0.02
        j30opt(174) = item174
        Dim item175(3) As Single
        item175(0) = 18 : item175(1) = 6 : item175(2) = 62 : item175(3) = 0.02
        j30opt(175) = item175
        Dim item176(3) As Single
        item176(0) = 18 : item176(1) = 7 : item176(2) = 48 : item176(3) = 0.01
        j30opt(176) = item176
        Dim item177(3) As Single
        item177(0) = 18 : item177(1) = 8 : item177(2) = 52 : item177(3) = 0.01
        j30opt(177) = item177
        Dim item178(3) As Single
        item178(0) = 18 : item178(1) = 9 : item178(2) = 47 : item178(3) = 0.01
        j30opt(178) = item178
        Dim item179(3) As Single
        item179(0) = 18 : item179(1) = 10 : item179(2) = 49 : item179(3) = 0.03
        j30opt(179) = item179
        ' Group 19 fills indices 180 to 189. Durations run from 38 to 83. Index 182 has solve time
        ' 0, and no other row exceeds 0.02.
        Dim item180(3) As Single
        item180(0) = 19 : item180(1) = 1 : item180(2) = 40 : item180(3) = 0.01
        j30opt(180) = item180
        Dim item181(3) As Single
        item181(0) = 19 : item181(1) = 2 : item181(2) = 58 : item181(3) = 0.01
        j30opt(181) = item181
        Dim item182(3) As Single
        ' Index 182 = (19 - 1) * 10 + 2. Sorted, group 19's durations run 38, 39, 40, 47, 48, 49,
        ' 55, 57, 58, 83, so this 83 stands 25 above the next. Its time is exactly 0.
        item182(0) = 19 : item182(1) = 3 : item182(2) = 83 : item182(3) = 0
        j30opt(182) = item182
        Dim item183(3) As Single
        item183(0) = 19 : item183(1) = 4 : item183(2) = 39 : item183(3) = 0.02
        j30opt(183) = item183
        Dim item184(3) As Single
        item184(0) = 19 : item184(1) = 5 : item184(2) = 48 : item184(3) = 0.02
        j30opt(184) = item184
        Dim item185(3) As Single
        item185(0) = 19 : item185(1) = 6 : item185(2) = 49 : item185(3) = 0.02
        j30opt(185) = item185
        Dim item186(3) As Single
        item186(0) = 19 : item186(1) = 7 : item186(2) = 57 : item186(3) = 0.01
        j30opt(186) = item186
        Dim item187(3) As Single
        item187(0) = 19 : item187(1) = 8 : item187(2) = 55 : item187(3) = 0.01
        j30opt(187) = item187
        Dim item188(3) As Single
        item188(0) = 19 : item188(1) = 9 : item188(2) = 38 : item188(3) = 0.01
        j30opt(188) = item188
        Dim item189(3) As Single
        item189(0) = 19 : item189(1) = 10 : item189(2) = 47 : item189(3) = 0.02
        j30opt(189) = item189
        ' Group 20 fills indices 190 to 199. Durations run from 37 to 70. Solve times are 0.01
        ' except index 199, which is 0.
        Dim item190(3) As Single
        item190(0) = 20 : item190(1) = 1 : item190(2) = 57 : item190(3) = 0.01
        j30opt(190) = item190
        Dim item191(3) As Single
        ' Index 191 holds 70, group 20's maximum. The 51 appears at indices 195 and 197, and the
        ' minimum, 37 at index 199, is also the row whose time is 0.
        item191(0) = 20 : item191(1) = 2 : item191(2) = 70 : item191(3) = 0.01
        j30opt(191) = item191
        Dim item192(3) As Single
        item192(0) = 20 : item192(1) = 3 : item192(2) = 49 : item192(3) = 0.01
        j30opt(192) = item192
        Dim item193(3) As Single
        item193(0) = 20 : item193(1) = 4 : item193(2) = 43 : item193(3) = 0.01
        j30opt(193) = item193
        Dim item194(3) As Single
        item194(0) = 20 : item194(1) = 5 : item194(2) = 61 : item194(3) = 0.01
        j30opt(194) = item194
        Dim item195(3) As Single
        item195(0) = 20 : item195(1) = 6 : item195(2) = 51 : item195(3) = 0.01
        j30opt(195) = item195
        Dim item196(3) As Single
        item196(0) = 20 : item196(1) = 7 : item196(2) = 42 : item196(3) = 0.01
        j30opt(196) = item196
        Dim item197(3) As Single
        item197(0) = 20 : item197(1) = 8 : item197(2) = 51 : item197(3) = 0.01
        j30opt(197) = item197
        Dim item198(3) As Single
        item198(0) = 20 : item198(1) = 9 : item198(2) = 41 : item198(3) = 0.01
        j30opt(198) = item198
        Dim item199(3) As Single
        item199(0) = 20 : item199(1) = 10 : item199(2) = 37 : item199(3) = 0
        j30opt(199) = item199
        ' Group 21 fills indices 200 to 209. Durations run from 55 to 84, and the largest solve
        ' time is 2.28 at index 208.
        Dim item200(3) As Single
        ' Group 21's times sum to 10.39 and lie between 0.21 and 2.28. The 84 here is the group's
        ' largest duration, yet it has the group's smallest time.
        item200(0) = 21 : item200(1) = 1 : item200(2) = 84 : item200(3) = 0.21
        j30opt(200) = item200
        Dim item201(3) As Single
        item201(0) = 21 : item201(1) = 2 : item201(2) = 59 : item201(3) = 1.1
        j30opt(201) = item201
        Dim item202(3) As Single
        item202(0) = 21 : item202(1) = 3 : item202(2) = 76 : item202(3) = 0.22
        j30opt(202) = item202
        Dim item203(3) As Single
        item203(0) = 21 : item203(1) = 4 : item203(2) = 70 : item203(3) = 1.09
        j30opt(203) = item203
        Dim item204(3) As Single
        item204(0) = 21 : item204(1) = 5 : item204(2) = 55 : item204(3) = 0.55
        j30opt(204) = item204
        Dim item205(3) As Single
        item205(0) = 21 : item205(1) = 6 : item205(2) = 76 : item205(3) = 0.7
        j30opt(205) = item205
        Dim item206(3) As Single
        item206(0) = 21 : item206(1) = 7 : item206(2) = 65 : item206(3) = 1.51
        j30opt(206) = item206
        Dim item207(3) As Single
        item207(0) = 21 : item207(1) = 8 : item207(2) = 62 : item207(3) = 1.83
        j30opt(207) = item207
        Dim item208(3) As Single
        ' Indices 208 and 209 both hold 69, with times 2.28 and 0.9. The 76 also appears twice, at
        ' indices 202 and 205.
        item208(0) = 21 : item208(1) = 9 : item208(2) = 69 : item208(3) = 2.28
        j30opt(208) = item208
        Dim item209(3) As Single
        item209(0) = 21 : item209(1) = 10 : item209(2) = 69 : item209(3) = 0.9
        j30opt(209) = item209
        ' Group 22 fills indices 210 to 219. Durations run from 42 to 76, and the largest solve
        ' time is 2.21 at index 217.
        Dim item210(3) As Single
        ' The first four times of group 22 climb 0.01, 0.02, 0.03, 0.04 across indices 210 to 213.
        ' Indices 210 and 213 both hold duration 42.
        item210(0) = 22 : item210(1) = 1 : item210(2) = 42 : item210(3) = 0.01
        j30opt(210) = item210
        Dim item211(3) As Single
        item211(0) = 22 : item211(1) = 2 : item211(2) = 45 : item211(3) = 0.02
        j30opt(211) = item211
        Dim item212(3) As Single
        item212(0) = 22 : item212(1) = 3 : item212(2) = 63 : item212(3) = 0.03
        j30opt(212) = item212
        Dim item213(3) As Single
        item213(0) = 22 : item213(1) = 4 : item213(2) = 42 : item213(3) = 0.04
        j30opt(213) = item213
        Dim item214(3) As Single
        item214(0) = 22 : item214(1) = 5 : item214(2) = 52 : item214(3) = 0.14
        j30opt(214) = item214
        Dim item215(3) As Single
        item215(0) = 22 : item215(1) = 6 : item215(2) = 52 : item215(3) = 1.95
        j30opt(215) = item215
        Dim item216(3) As Single
        item216(0) = 22 : item216(1) = 7 : item216(2) = 60 : item216(3) = 0.19
        j30opt(216) = item216
        Dim item217(3) As Single
        item217(0) = 22 : item217(1) = 8 : item217(2) = 55 : item217(3) = 2.21
        j30opt(217) = item217
        Dim item218(3) As Single
        ' Index 218 holds 76, the largest duration in group 22, with a time of 0.01, tied with
        ' index 210 for the group's smallest.
        item218(0) = 22 : item218(1) = 9 : item218(2) = 76 : item218(3) = 0.01
        j30opt(218) = item218
        Dim item219(3) As Single
        item219(0) = 22 : item219(1) = 10 : item219(2) = 55 : item219(3) = 0.67
        j30opt(219) = item219
        ' Group 23 fills indices 220 to 229. Durations run from 46 to 65, and no solve time
        ' exceeds 0.04.
        Dim item220(3) As Single
        ' Group 23 repeats 63 at indices 220 and 228, and 48 at indices 225 and 227. Its largest
        ' duration, 65, is at index 223.
        item220(0) = 23 : item220(1) = 1 : item220(2) = 63 : item220(3) = 0.01
        j30opt(220) = item220
        Dim item221(3) As Single
        item221(0) = 23 : item221(1) = 2 : item221(2) = 53 : item221(3) = 0.01
        j30opt(221) = item221
        Dim item222(3) As Single
        item222(0) = 23 : item222(1) = 3 : item222(2) = 46 : item222(3) = 0.03
        j30opt(222) = item222
        Dim item223(3) As Single
        item223(0) = 23 : item223(1) = 4 : item223(2) = 65 : item223(3) = 0.01
        j30opt(223) = item223
        Dim item224(3) As Single
        item224(0) = 23 : item224(1) = 5 : item224(2) = 52 : item224(3) = 0.01
        j30opt(224) = item224
        Dim item225(3) As Single
        item225(0) = 23 : item225(1) = 6 : item225(2) = 48 : item225(3) = 0.02
        j30opt(225) = item225
        Dim item226(3) As Single
        item226(0) = 23 : item226(1) = 7 : item226(2) = 60 : item226(3) = 0.01
        j30opt(226) = item226
        Dim item227(3) As Single
        item227(0) = 23 : item227(1) = 8 : item227(2) = 48 : item227(3) = 0.03
        j30opt(227) = item227
        Dim item228(3) As Single
        item228(0) = 23 : item228(1) = 9 : item228(2) = 63 : item228(3) = 0.04
        j30opt(228) = item228
        Dim item229(3) As Single
        item229(0) = 23 : item229(1) = 10 : item229(2) = 61 : item229(3) = 0.02
        j30opt(229) = item229
        ' Group 24 fills indices 230 to 239. Durations run from 38 to 69. Solve times are 0.01
        ' except index 232, which is 0.
        Dim item230(3) As Single
        item230(0) = 24 : item230(1) = 1 : item230(2) = 53 : item230(3) = 0.01
        j30opt(230) = item230
        Dim item231(3) As Single
        item231(0) = 24 : item231(1) = 2 : item231(2) = 58 : item231(3) = 0.01
        j30opt(231) = item231
        Dim item232(3) As Single
        ' Index 232 = (24 - 1) * 10 + 2 holds 69, group 24's maximum, with a time of exactly 0.
        ' The 53 appears at indices 230, 233 and 239.
        item232(0) = 24 : item232(1) = 3 : item232(2) = 69 : item232(3) = 0
        j30opt(232) = item232
        Dim item233(3) As Single
        item233(0) = 24 : item233(1) = 4 : item233(2) = 53 : item233(3) = 0.01
        j30opt(233) = item233
        Dim item234(3) As Single
        item234(0) = 24 : item234(1) = 5 : item234(2) = 51 : item234(3) = 0.01
        j30opt(234) = item234
        Dim item235(3) As Single
        item235(0) = 24 : item235(1) = 6 : item235(2) = 56 : item235(3) = 0.01
        j30opt(235) = item235
        Dim item236(3) As Single
        item236(0) = 24 : item236(1) = 7 : item236(2) = 44 : item236(3) = 0.01
        j30opt(236) = item236
        Dim item237(3) As Single
        item237(0) = 24 : item237(1) = 8 : item237(2) = 38 : item237(3) = 0.01
        j30opt(237) = item237
        Dim item238(3) As Single
        item238(0) = 24 : item238(1) = 9 : item238(2) = 43 : item238(3) = 0.01
        j30opt(238) = item238
        Dim item239(3) As Single
        item239(0) = 24 : item239(1) = 10 : item239(2) = 53 : item239(3) = 0.01
        j30opt(239) = item239
        ' Group 25 fills indices 240 to 249. Durations run from 58 to 95, and the largest solve
        ' time is 115.13 at index 242.
        Dim item240(3) As Single
        ' Index 240 = (25 - 1) * 10 + 0. 64.75 is 64 plus 3/4, so Single stores it exactly.
        item240(0) = 25 : item240(1) = 1 : item240(2) = 93 : item240(3) = 64.75
        j30opt(240) = item240
        Dim item241(3) As Single
        item241(0) = 25 : item241(1) = 2 : item241(2) = 75 : item241(3) = 3.12
        j30opt(241) = item241
        Dim item242(3) As Single
        item242(0) = 25 : item242(1) = 3 : item242(2) = 76 : item242(3) = 115.13
        j30opt(242) = item242
        Dim item243(3) As Single
        item243(0) = 25 : item243(1) = 4 : item243(2) = 81 : item243(3) = 10.81
        j30opt(243) = item243
        Dim item244(3) As Single
        item244(0) = 25 : item244(1) = 5 : item244(2) = 72 : item244(3) = 12.96
        j30opt(244) = item244
        Dim item245(3) As Single
        item245(0) = 25 : item245(1) = 6 : item245(2) = 58 : item245(3) = 24.84
        j30opt(245) = item245
        Dim item246(3) As Single
        ' Index 246 holds 95, group 25's largest duration, with 24.34. That is close to the 24.84
        ' at index 245, which holds 58, the group minimum, shared with index 249.
        item246(0) = 25 : item246(1) = 7 : item246(2) = 95 : item246(3) = 24.34
        j30opt(246) = item246
        Dim item247(3) As Single
        item247(0) = 25 : item247(1) = 8 : item247(2) = 69 : item247(3) = 42.39
        j30opt(247) = item247
        Dim item248(3) As Single
        ' Sorted, group 25's times run 1.57, 3.12, 10.81, 12.96, 24.34, 24.84, 27.03, 42.39,
        ' 64.75, 115.13, so this row's 1.57 is the smallest, even with a duration of 84.
        item248(0) = 25 : item248(1) = 9 : item248(2) = 84 : item248(3) = 1.57
        j30opt(248) = item248
        Dim item249(3) As Single
        item249(0) = 25 : item249(1) = 10 : item249(2) = 58 : item249(3) = 27.03
        j30opt(249) = item249
        ' Group 26 fills indices 250 to 259. Durations run from 40 to 74, and the largest solve
        ' time is 0.4 at index 259.
        Dim item250(3) As Single
        item250(0) = 26 : item250(1) = 1 : item250(2) = 59 : item250(3) = 0.12
        j30opt(250) = item250
        Dim item251(3) As Single
        ' Index 251 holds 40, group 26's smallest duration, with 0.01. The group's times rise at
        ' its end, to 0.29 at index 258 and 0.4 at index 259.
        item251(0) = 26 : item251(1) = 2 : item251(2) = 40 : item251(3) = 0.01
        j30opt(251) = item251
        Dim item252(3) As Single
        item252(0) = 26 : item252(1) = 3 : item252(2) = 58 : item252(3) = 0.02
        j30opt(252) = item252
        Dim item253(3) As Single
        item253(0) = 26 : item253(1) = 4 : item253(2) = 62 : item253(3) = 0.05
        j30opt(253) = item253
        Dim item254(3) As Single
        item254(0) = 26 : item254(1) = 5 : item254(2) = 74 : item254(3) = 0.03
        j30opt(254) = item254
        Dim item255(3) As Single
        item255(0) = 26 : item255(1) = 6 : item255(2) = 53 : item255(3) = 0.1
        j30opt(255) = item255
        Dim item256(3) As Single
        item256(0) = 26 : item256(1) = 7 : item256(2) = 56 : item256(3) = 0.03
        j30opt(256) = item256
        Dim item257(3) As Single
        item257(0) = 26 : item257(1) = 8 : item257(2) = 66 : item257(3) = 0.08
        j30opt(257) = item257
        Dim item258(3) As Single
        item258(0) = 26 : item258(1) = 9 : item258(2) = 43 : item258(3) = 0.29
        j30opt(258) = item258
        Dim item259(3) As Single
        item259(0) = 26 : item259(1) = 10 : item259(2) = 49 : item259(3) = 0.4
        j30opt(259) = item259
        ' Group 27 fills indices 260 to 269. Durations run from 43 to 66, and no solve time
        ' exceeds 0.06.
        Dim item260(3) As Single
        item260(0) = 27 : item260(1) = 1 : item260(2) = 43 : item260(3) = 0.02
        j30opt(260) = item260
        Dim item261(3) As Single
        item261(0) = 27 : item261(1) = 2 : item261(2) = 58 : item261(3) = 0.02
        j30opt(261) = item261
        Dim item262(3) As Single
        item262(0) = 27 : item262(1) = 3 : item262(2) = 60 : item262(3) = 0.02
        j30opt(262) = item262
        Dim item263(3) As Single
        item263(0) = 27 : item263(1) = 4 : item263(2) = 64 : item263(3) = 0.01
        j30opt(263) = item263
        Dim item264(3) As Single
        ' Group 27 has 49 at indices 264 and 266, with times 0.04 and 0.06, the two largest in the
        ' group.
        item264(0) = 27 : item264(1) = 5 : item264(2) = 49 : item264(3) = 0.04
        j30opt(264) = item264
        Dim item265(3) As Single
        item265(0) = 27 : item265(1) = 6 : item265(2) = 59 : item265(3) = 0.01
        j30opt(265) = item265
        Dim item266(3) As Single
        item266(0) = 27 : item266(1) = 7 : item266(2) = 49 : item266(3) = 0.06
        j30opt(266) = item266
        Dim item267(3) As Single
        item267(0) = 27 : item267(1) = 8 : item267(2) = 66 : item267(3) = 0.03
        j30opt(267) = item267
        Dim item268(3) As Single
        item268(0) = 27 : item268(1) = 9 : item268(2) = 55 : item268(3) = 0.02
        j30opt(268) = item268
        Dim item269(3) As Single
        item269(0) = 27 : item269(1) = 10 : item269(2) = 62 : item269(3) = 0.01
        j30opt(269) = item269
        ' Group 28 fills indices 270 to 279. Durations run from 40 to 73, and every solve time is
        ' 0.01.
        Dim item270(3) As Single
        ' Group 28's durations sum to 565, a mean of 56.5. The minimum, 40, is at index 272 and
        ' the maximum, 73, at index 274.
        item270(0) = 28 : item270(1) = 1 : item270(2) = 69 : item270(3) = 0.01
        j30opt(270) = item270
        Dim item271(3) As Single
        item271(0) = 28 : item271(1) = 2 : item271(2) = 57 : item271(3) = 0.01
        j30opt(271) = item271
        Dim item272(3) As Single
        item272(0) = 28 : item272(1) = 3 : item272(2) = 40 : item272(3) = 0.01
        j30opt(272) = item272
        Dim item273(3) As Single
        item273(0) = 28 : item273(1) = 4 : item273(2) = 49 : item273(3) = 0.01
        j30opt(273) = item273
        Dim item274(3) As Single
        item274(0) = 28 : item274(1) = 5 : item274(2) = 73 : item274(3) = 0.01
        j30opt(274) = item274
        Dim item275(3) As Single
        item275(0) = 28 : item275(1) = 6 : item275(2) = 55 : item275(3) = 0.01
        j30opt(275) = item275
        Dim item276(3) As Single
        item276(0) = 28 : item276(1) = 7 : item276(2) = 48 : item276(3) = 0.01
        j30opt(276) = item276
        Dim item277(3) As Single
        item277(0) = 28 : item277(1) = 8 : item277(2) = 53 : item277(3) = 0.01
        j30opt(277) = item277
        Dim item278(3) As Single
        item278(0) = 28 : item278(1) = 9 : item278(2) = 62 : item278(3) = 0.01
        j30opt(278) = item278
        Dim item279(3) As Single
        item279(0) = 28 : item279(1) = 10 : item279(2) = 59 : item279(3) = 0.01
        j30opt(279) = item279
        ' Group 29 fills indices 280 to 289. Durations run from 73 to 103, and the largest solve
        ' time is 353.74 at index 287.
        Dim item280(3) As Single
        ' Group 29's times sum to 801.98 and its durations to 872, a mean of 87.2. Index 280 = (29
        ' - 1) * 10 + 0.
        item280(0) = 29 : item280(1) = 1 : item280(2) = 85 : item280(3) = 209.88
        j30opt(280) = item280
        Dim item281(3) As Single
        item281(0) = 29 : item281(1) = 2 : item281(2) = 90 : item281(3) = 52.26
        j30opt(281) = item281
        Dim item282(3) As Single
        item282(0) = 29 : item282(1) = 3 : item282(2) = 78 : item282(3) = 40.1
        j30opt(282) = item282
        Dim item283(3) As Single
        ' Index 283 holds 103, the largest duration in group 29, with 26.29. Index 287, holding
        ' 80, takes 353.74, more than 13 times as long.
        item283(0) = 29 : item283(1) = 4 : item283(2) = 103 : item283(3) = 26.29
        j30opt(283) = item283
        Dim item284(3) As Single
        item284(0) = 29 : item284(1) = 5 : item284(2) = 98 : item284(3) = 20.72
        j30opt(284) = item284
        Dim item285(3) As Single
        item285(0) = 29 : item285(1) = 6 : item285(2) = 92 : item285(3) = 48.33
        j30opt(285) = item285
        Dim item286(3) As Single
        item286(0) = 29 : item286(1) = 7 : item286(2) = 73 : item286(3) = 16.69
        j30opt(286) = item286
        Dim item287(3) As Single
        item287(0) = 29 : item287(1) = 8 : item287(2) = 80 : item287(3) = 353.74
        j30opt(287) = item287
        Dim item288(3) As Single
        item288(0) = 29 : item288(1) = 9 : item288(2) = 97 : item288(3) = 31.09
        j30opt(288) = item288
        Dim item289(3) As Single
        ' 2.88 is the only time below 10 in group 29. Its duration of 76 is the group's second
        ' smallest, after the 73 at index 286.
        item289(0) = 29 : item289(1) = 10 : item289(2) = 76 : item289(3) = 2.88
        j30opt(289) = item289
        ' Group 30 fills indices 290 to 299. Durations run from 46 to 68, and the largest solve
        ' time is 22.78 at index 290.
        Dim item290(3) As Single
        ' The 22.78 here is more than five times 4.44, group 30's next largest time at index 291.
        item290(0) = 30 : item290(1) = 1 : item290(2) = 47 : item290(3) = 22.78
        j30opt(290) = item290
        Dim item291(3) As Single
        item291(0) = 30 : item291(1) = 2 : item291(2) = 68 : item291(3) = 4.44
        j30opt(291) = item291
        Dim item292(3) As Single
        item292(0) = 30 : item292(1) = 3 : item292(2) = 55 : item292(3) = 1.46
        j30opt(292) = item292
        Dim item293(3) As Single
        item293(0) = 30 : item293(1) = 4 : item293(2) = 53 : item293(3) = 0.57
        j30opt(293) = item293
        Dim item294(3) As Single
        item294(0) = 30 : item294(1) = 5 : item294(2) = 54 : item294(3) = 2.26
        j30opt(294) = item294
        Dim item295(3) As Single
        ' A time of 1 is stored exactly. Group 30 repeats 68 at indices 291 and 296, 46 at 297 and
        ' 298, and 53 at 293 and 299.
        item295(0) = 30 : item295(1) = 6 : item295(2) = 62 : item295(3) = 1
        j30opt(295) = item295
        Dim item296(3) As Single
        item296(0) = 30 : item296(1) = 7 : item296(2) = 68 : item296(3) = 0.42
        j30opt(296) = item296
        Dim item297(3) As Single
        item297(0) = 30 : item297(1) = 8 : item297(2) = 46 : item297(3) = 0.47
        j30opt(297) = item297
        Dim item298(3) As Single
        item298(0) = 30 : item298(1) = 9 : item298(2) = 46 : item298(3) = 2.11
        j30opt(298) = item298
        Dim item299(3) As Single
        item299(0) = 30 : item299(1) = 10 : item299(2) = 53 : item299(3) = 2.32
        j30opt(299) = item299
        ' Group 31 fills indices 300 to 309. Durations run from 43 to 63, and the largest solve
        ' time is 1.91 at index 309.
        Dim item300(3) As Single
        item300(0) = 31 : item300(1) = 1 : item300(2) = 43 : item300(3) = 0.02
        j30opt(300) = item300
        Dim item301(3) As Single
        item301(0) = 31 : item301(1) = 2 : item301(2) = 63 : item301(3) = 0.02
        j30opt(301) = item301
        Dim item302(3) As Single
        item302(0) = 31 : item302(1) = 3 : item302(2) = 58 : item302(3) = 0.02
        j30opt(302) = item302
        Dim item303(3) As Single
        item303(0) = 31 : item303(1) = 4 : item303(2) = 50 : item303(3) = 0.02
        j30opt(303) = item303
        Dim item304(3) As Single
        item304(0) = 31 : item304(1) = 5 : item304(2) = 52 : item304(3) = 0.28
        j30opt(304) = item304
        Dim item305(3) As Single
        item305(0) = 31 : item305(1) = 6 : item305(2) = 53 : item305(3) = 0.01
        j30opt(305) = item305
        Dim item306(3) As Single
        item306(0) = 31 : item306(1) = 7 : item306(2) = 61 : item306(3) = 0.02
        j30opt(306) = item306
        Dim item307(3) As Single
        item307(0) = 31 : item307(1) = 8 : item307(2) = 58 : item307(3) = 0.04
        j30opt(307) = item307
        Dim item308(3) As Single
        item308(0) = 31 : item308(1) = 9 : item308(2) = 50 : item308(3) = 0.33
        j30opt(308) = item308
        Dim item309(3) As Single
        ' Group 31's times rise at its end, with 0.28 at index 304, 0.33 at 308 and 1.91 here. The
        ' 50 appears at indices 303 and 308, and 58 at 302 and 307.
        item309(0) = 31 : item309(1) = 10 : item309(2) = 55 : item309(3) = 1.91
        j30opt(309) = item309
        ' Group 32 fills indices 310 to 319. Durations run from 35 to 68. Index 310 has solve time
        ' 0, and no other row exceeds 0.02.
        Dim item310(3) As Single
        item310(0) = 32 : item310(1) = 1 : item310(2) = 61 : item310(3) = 0
        j30opt(310) = item310
        Dim item311(3) As Single
        item311(0) = 32 : item311(1) = 2 : item311(2) = 60 : item311(3) = 0.01
        j30opt(311) = item311
        Dim item312(3) As Single
        item312(0) = 32 : item312(1) = 3 : item312(2) = 57 : item312(3) = 0.02
        j30opt(312) = item312
        Dim item313(3) As Single
        item313(0) = 32 : item313(1) = 4 : item313(2) = 68 : item313(3) = 0.01
        j30opt(313) = item313
        Dim item314(3) As Single
        item314(0) = 32 : item314(1) = 5 : item314(2) = 54 : item314(3) = 0.01
        j30opt(314) = item314
        Dim item315(3) As Single
        item315(0) = 32 : item315(1) = 6 : item315(2) = 44 : item315(3) = 0.01
        j30opt(315) = item315
        Dim item316(3) As Single
        ' Index 316 holds 35, group 32's smallest duration. Its largest, 68, is at index 313.
        item316(0) = 32 : item316(1) = 7 : item316(2) = 35 : item316(3) = 0.01
        j30opt(316) = item316
        Dim item317(3) As Single
        item317(0) = 32 : item317(1) = 8 : item317(2) = 54 : item317(3) = 0.01
        j30opt(317) = item317
        Dim item318(3) As Single
        item318(0) = 32 : item318(1) = 9 : item318(2) = 65 : item318(3) = 0.01
        j30opt(318) = item318
        Dim item319(3) As Single
        item319(0) = 32 : item319(1) = 10 : item319(2) = 51 : item319(3) = 0.01
        j30opt(319) = item319
        ' Group 33 fills indices 320 to 329. Durations run from 53 to 77, and no solve time
        ' exceeds 0.04.
        Dim item320(3) As Single
        ' Group 33 repeats 65 at indices 320 and 328, and 53 at 324 and 329. Its maximum, 77, is
        ' at index 323.
        item320(0) = 33 : item320(1) = 1 : item320(2) = 65 : item320(3) = 0.02
        j30opt(320) = item320
        Dim item321(3) As Single
        item321(0) = 33 : item321(1) = 2 : item321(2) = 60 : item321(3) = 0.02
        j30opt(321) = item321
        Dim item322(3) As Single
        item322(0) = 33 : item322(1) = 3 : item322(2) = 55 : item322(3) = 0.03
        j30opt(322) = item322
        Dim item323(3) As Single
        item323(0) = 33 : item323(1) = 4 : item323(2) = 77 : item323(3) = 0.01
        j30opt(323) = item323
        Dim item324(3) As Single
        item324(0) = 33 : item324(1) = 5 : item324(2) = 53 : item324(3) = 0.02
        j30opt(324) = item324
        Dim item325(3) As Single
        item325(0) = 33 : item325(1) = 6 : item325(2) = 59 : item325(3) = 0.02
        j30opt(325) = item325
        Dim item326(3) As Single
        item326(0) = 33 : item326(1) = 7 : item326(2) = 58 : item326(3) = 0.02
        j30opt(326) = item326
        Dim item327(3) As Single
        item327(0) = 33 : item327(1) = 8 : item327(2) = 61 : item327(3) = 0.04
        j30opt(327) = item327
        Dim item328(3) As Single
        item328(0) = 33 : item328(1) = 9 : item328(2) = 65 : item328(3) = 0.04
        j30opt(328) = item328
        Dim item329(3) As Single
        item329(0) = 33 : item329(1) = 10 : item329(2) = 53 : item329(3) = 0.01
        j30opt(329) = item329
        ' Group 34 fills indices 330 to 339. Durations run from 44 to 69. Index 333 has solve time
        ' 0, and no other row exceeds 0.02.
        Dim item330(3) As Single
        item330(0) = 34 : item330(1) = 1 : item330(2) = 68 : item330(3) = 0.01
        j30opt(330) = item330
        Dim item331(3) As Single
        item331(0) = 34 : item331(1) = 2 : item331(2) = 44 : item331(3) = 0.01
        j30opt(331) = item331
        Dim item332(3) As Single
        item332(0) = 34 : item332(1) = 3 : item332(2) = 69 : item332(3) = 0.01
        j30opt(332) = item332
        Dim item333(3) As Single
        ' Index 333 = (34 - 1) * 10 + 3, and its time of 0 is stored exactly. Group 34 holds 58 at
        ' both 336 and 337.
        item333(0) = 34 : item333(1) = 4 : item333(2) = 67 : item333(3) = 0
        j30opt(333) = item333
        Dim item334(3) As Single
        item334(0) = 34 : item334(1) = 5 : item334(2) = 63 : item334(3) = 0.02
        j30opt(334) = item334
        Dim item335(3) As Single
        item335(0) = 34 : item335(1) = 6 : item335(2) = 52 : item335(3) = 0.01
        j30opt(335) = item335
        Dim item336(3) As Single
        item336(0) = 34 : item336(1) = 7 : item336(2) = 58 : item336(3) = 0.02
        j30opt(336) = item336
        Dim item337(3) As Single
        item337(0) = 34 : item337(1) = 8 : item337(2) = 58 : item337(3) = 0.01
        j30opt(337) = item337
        Dim item338(3) As Single
        item338(0) = 34 : item338(1) = 9 : item338(2) = 60 : item338(3) = 0.01
        j30opt(338) = item338
        Dim item339(3) As Single
        item339(0) = 34 : item339(1) = 10 : item339(2) = 47 : item339(3) = 0.01
        j30opt(339) = item339
        ' Group 35 fills indices 340 to 349. Durations run from 50 to 63, and no solve time
        ' exceeds 0.02.
        Dim item340(3) As Single
        ' Group 35's durations stay between 50 and 63, a span of 13. The 60 appears at indices 342
        ' and 344, and 59 at 348 and 349.
        item340(0) = 35 : item340(1) = 1 : item340(2) = 57 : item340(3) = 0.01
        j30opt(340) = item340
        Dim item341(3) As Single
        item341(0) = 35 : item341(1) = 2 : item341(2) = 53 : item341(3) = 0.01
        j30opt(341) = item341
        Dim item342(3) As Single
        item342(0) = 35 : item342(1) = 3 : item342(2) = 60 : item342(3) = 0.01
        j30opt(342) = item342
        Dim item343(3) As Single
        item343(0) = 35 : item343(1) = 4 : item343(2) = 50 : item343(3) = 0.01
        j30opt(343) = item343
        Dim item344(3) As Single
        item344(0) = 35 : item344(1) = 5 : item344(2) = 60 : item344(3) = 0.02
        j30opt(344) = item344
        Dim item345(3) As Single
        item345(0) = 35 : item345(1) = 6 : item345(2) = 58 : item345(3) = 0.01
        j30opt(345) = item345
        Dim item346(3) As Single
        item346(0) = 35 : item346(1) = 7 : item346(2) = 61 : item346(3) = 0.01
        j30opt(346) = item346
        Dim item347(3) As Single
        item347(0) = 35 : item347(1) = 8 : item347(2) = 63 : item347(3) = 0.01
        j30opt(347) = item347
        Dim item348(3) As Single
        item348(0) = 35 : item348(1) = 9 : item348(2) = 59 : item348(3) = 0.01
        j30opt(348) = item348
        Dim item349(3) As Single
        item349(0) = 35 : item349(1) = 10 : item349(2) = 59 : item349(3) = 0.01
        j30opt(349) = item349
        ' Group 36 fills indices 350 to 359. Durations run from 44 to 66. Index 359 has solve time
        ' 0, and no other row exceeds 0.02.
        Dim item350(3) As Single
        item350(0) = 36 : item350(1) = 1 : item350(2) = 66 : item350(3) = 0.01
        j30opt(350) = item350
        Dim item351(3) As Single
        item351(0) = 36 : item351(1) = 2 : item351(2) = 44 : item351(3) = 0.01
        j30opt(351) = item351
        Dim item352(3) As Single
        item352(0) = 36 : item352(1) = 3 : item352(2) = 61 : item352(3) = 0.01
        j30opt(352) = item352
        Dim item353(3) As Single
        ' Group 36 holds 59 at indices 353, 358 and 359. Of these, only index 359 records a time
        ' of 0.
        item353(0) = 36 : item353(1) = 4 : item353(2) = 59 : item353(3) = 0.01
        j30opt(353) = item353
        Dim item354(3) As Single
        item354(0) = 36 : item354(1) = 5 : item354(2) = 64 : item354(3) = 0.01
        j30opt(354) = item354
        Dim item355(3) As Single
        item355(0) = 36 : item355(1) = 6 : item355(2) = 46 : item355(3) = 0.02
        j30opt(355) = item355
        Dim item356(3) As Single
        item356(0) = 36 : item356(1) = 7 : item356(2) = 56 : item356(3) = 0.02
        j30opt(356) = item356
        Dim item357(3) As Single
        item357(0) = 36 : item357(1) = 8 : item357(2) = 63 : item357(3) = 0.01
        j30opt(357) = item357
        Dim item358(3) As Single
        item358(0) = 36 : item358(1) = 9 : item358(2) = 59 : item358(3) = 0.01
        j30opt(358) = item358
        Dim item359(3) As Single
        item359(0) = 36 : item359(1) = 10 : item359(2) = 59 : item359(3) = 0
        j30opt(359) = item359
        ' Group 37 fills indices 360 to 369. Durations run from 57 to 92, and the largest solve
        ' time is 0.4 at index 362.
        Dim item360(3) As Single
        ' Group 37's durations sum to 767, a mean of 76.7, while its times sum to only 2.3, so
        ' long durations here do not bring long times.
        item360(0) = 37 : item360(1) = 1 : item360(2) = 79 : item360(3) = 0.23
        j30opt(360) = item360
        Dim item361(3) As Single
        item361(0) = 37 : item361(1) = 2 : item361(2) = 69 : item361(3) = 0.21
        j30opt(361) = item361
        Dim item362(3) As Single
        item362(0) = 37 : item362(1) = 3 : item362(2) = 81 : item362(3) = 0.4
        j30opt(362) = item362
        Dim item363(3) As Single
        ' 0.25 is a power of two, so Single stores it exactly. The 83 on this row is the second
        ' largest duration in group 37, after the 92 at index 366.
        item363(0) = 37 : item363(1) = 4 : item363(2) = 83 : item363(3) = 0.25
        j30opt(363) = item363
        Dim item364(3) As Single
        item364(0) = 37 : item364(1) = 5 : item364(2) = 80 : item364(3) = 0.23
        j30opt(364) = item364
        Dim item365(3) As Single
        item365(0) = 37 : item365(1) = 6 : item365(2) = 73 : item365(3) = 0.06
        j30opt(365) = item365
        Dim item366(3) As Single
        item366(0) = 37 : item366(1) = 7 : item366(2) = 92 : item366(3) = 0.37
        j30opt(366) = item366
        Dim item367(3) As Single
        item367(0) = 37 : item367(1) = 8 : item367(2) = 72 : item367(3) = 0.18
        j30opt(367) = item367
        Dim item368(3) As Single
        item368(0) = 37 : item368(1) = 9 : item368(2) = 57 : item368(3) = 0.08
        j30opt(368) = item368
        Dim item369(3) As Single
        item369(0) = 37 : item369(1) = 10 : item369(2) = 81 : item369(3) = 0.29
        j30opt(369) = item369
        ' Group 38 fills indices 370 to 379. Durations run from 48 to 71, and no solve time
        ' exceeds 0.06.
        Dim item370(3) As Single
        ' Group 38 repeats 59 at indices 372 and 373, and 63 at 375 and 378. Its largest duration,
        ' 71 at index 374, takes 0.04.
        item370(0) = 38 : item370(1) = 1 : item370(2) = 48 : item370(3) = 0.01
        j30opt(370) = item370
        Dim item371(3) As Single
        item371(0) = 38 : item371(1) = 2 : item371(2) = 54 : item371(3) = 0.06
        j30opt(371) = item371
        Dim item372(3) As Single
        item372(0) = 38 : item372(1) = 3 : item372(2) = 59 : item372(3) = 0.03
        j30opt(372) = item372
        Dim item373(3) As Single
        item373(0) = 38 : item373(1) = 4 : item373(2) = 59 : item373(3) = 0.02
        j30opt(373) = item373
        Dim item374(3) As Single
        item374(0) = 38 : item374(1) = 5 : item374(2) = 71 : item374(3) = 0.04
        j30opt(374) = item374
        Dim item375(3) As Single
        item375(0) = 38 : item375(1) = 6 : item375(2) = 63 : item375(3) = 0.02
        j30opt(375) = item375
        Dim item376(3) As Single
        item376(0) = 38 : item376(1) = 7 : item376(2) = 65 : item376(3) = 0.03
        j30opt(376) = item376
        Dim item377(3) As Single
        item377(0) = 38 : item377(1) = 8 : item377(2) = 61 : item377(3) = 0.04
        j30opt(377) = item377
        Dim item378(3) As Single
        item378(0) = 38 : item378(1) = 9 : item378(2) = 63 : item378(3) = 0.02
        j30opt(378) = item378
        Dim item379(3) As Single
        item379(0) = 38 : item379(1) = 10 : item379(2) = 60 : item379(3) = 0.03
        j30opt(379) = item379
        ' Group 39 fills indices 380 to 389. Durations run from 53 to 69, and no solve time
        ' exceeds 0.03.
        Dim item380(3) As Single
        item380(0) = 39 : item380(1) = 1 : item380(2) = 55 : item380(3) = 0.01
        j30opt(380) = item380
        Dim item381(3) As Single
        ' Group 39 holds 54 at indices 381 and 382, and 55 at 380 and 384. Its maximum, 69, is at
        ' index 385.
        item381(0) = 39 : item381(1) = 2 : item381(2) = 54 : item381(3) = 0.01
        j30opt(381) = item381
        Dim item382(3) As Single
        item382(0) = 39 : item382(1) = 3 : item382(2) = 54 : item382(3) = 0.01
        j30opt(382) = item382
        Dim item383(3) As Single
        item383(0) = 39 : item383(1) = 4 : item383(2) = 53 : item383(3) = 0.02
        j30opt(383) = item383
        Dim item384(3) As Single
        item384(0) = 39 : item384(1) = 5 : item384(2) = 55 : item384(3) = 0.01
        j30opt(384) = item384
        Dim item385(3) As Single
        item385(0) = 39 : item385(1) = 6 : item385(2) = 69 : item385(3) = 0.01
        j30opt(385) = item385
        Dim item386(3) As Single
        item386(0) = 39 : item386(1) = 7 : item386(2) = 56 : item386(3) = 0.03
        j30opt(386) = item386
        Dim item387(3) As Single
        item387(0) = 39 : item387(1) = 8 : item387(2) = 67 : item387(3) = 0.02
        j30opt(387) = item387
        Dim item388(3) As Single
        item388(0) = 39 : item388(1) = 9 : item388(2) = 64 : item388(3) = 0.01
        j30opt(388) = item388
        Dim item389(3) As Single
        item389(0) = 39 : item389(1) = 10 : item389(2) = 60 : item389(3) = 0.01
        j30opt(389) = item389
        ' Group 40 fills indices 390 to 399. Durations run from 46 to 65, and no solve time
        ' exceeds 0.05.
        Dim item390(3) As Single
        item390(0) = 40 : item390(1) = 1 : item390(2) = 51 : item390(3) = 0.01
        j30opt(390) = item390
        Dim item391(3) As Single
        item391(0) = 40 : item391(1) = 2 : item391(2) = 56 : item391(3) = 0.01
        j30opt(391) = item391
        Dim item392(3) As Single
        item392(0) = 40 : item392(1) = 3 : item392(2) = 57 : item392(3) = 0.01
        j30opt(392) = item392
        Dim item393(3) As Single
        ' Group 40 holds 57 at indices 392, 393 and 397, and 51 at 390 and 399. Of the 57s, only
        ' index 393 records 0.05.
        item393(0) = 40 : item393(1) = 4 : item393(2) = 57 : item393(3) = 0.05
        j30opt(393) = item393
        Dim item394(3) As Single
        item394(0) = 40 : item394(1) = 5 : item394(2) = 65 : item394(3) = 0.01
        j30opt(394) = item394
        Dim item395(3) As Single
        item395(0) = 40 : item395(1) = 6 : item395(2) = 60 : item395(3) = 0.01
        j30opt(395) = item395
        Dim item396(3) As Single
        item396(0) = 40 : item396(1) = 7 : item396(2) = 46 : item396(3) = 0.01
        j30opt(396) = item396
        Dim item397(3) As Single
        item397(0) = 40 : item397(1) = 8 : item397(2) = 57 : item397(3) = 0.01
        j30opt(397) = item397
        Dim item398(3) As Single
        item398(0) = 40 : item398(1) = 9 : item398(2) = 64 : item398(3) = 0.01
        j30opt(398) = item398
        Dim item399(3) As Single
        item399(0) = 40 : item399(1) = 10 : item399(2) = 51 : item399(3) = 0.01
        j30opt(399) = item399
        ' Group 41 fills indices 400 to 409. Durations run from 78 to 103, and the largest solve
        ' time is 7.42 at index 409.
        Dim item400(3) As Single
        ' Group 41's durations sum to 911, a mean of 91.1, and its times sum to 17.73. Index 400 =
        ' (41 - 1) * 10 + 0.
        item400(0) = 41 : item400(1) = 1 : item400(2) = 86 : item400(3) = 0.17
        j30opt(400) = item400
        Dim item401(3) As Single
        item401(0) = 41 : item401(1) = 2 : item401(2) = 89 : item401(3) = 0.43
        j30opt(401) = item401
        Dim item402(3) As Single
        item402(0) = 41 : item402(1) = 3 : item402(2) = 85 : item402(3) = 0.21
        j30opt(402) = item402
        Dim item403(3) As Single
        item403(0) = 41 : item403(1) = 4 : item403(2) = 78 : item403(3) = 2.75
        j30opt(403) = item403
        Dim item404(3) As Single
        item404(0) = 41 : item404(1) = 5 : item404(2) = 99 : item404(3) = 0.69
        j30opt(404) = item404
        Dim item405(3) As Single
        ' Index 405 holds 103, group 41's largest duration, with 0.2. The 2.75 at index 403 is
        ' stored exactly, being 2 plus 3/4.
        item405(0) = 41 : item405(1) = 6 : item405(2) = 103 : item405(3) = 0.2
        j30opt(405) = item405
        Dim item406(3) As Single
        item406(0) = 41 : item406(1) = 7 : item406(2) = 92 : item406(3) = 3.71
        j30opt(406) = item406
        Dim item407(3) As Single
        item407(0) = 41 : item407(1) = 8 : item407(2) = 88 : item407(3) = 1.6
        j30opt(407) = item407
        Dim item408(3) As Single
        item408(0) = 41 : item408(1) = 9 : item408(2) = 92 : item408(3) = 0.55
        j30opt(408) = item408
        Dim item409(3) As Single
        item409(0) = 41 : item409(1) = 10 : item409(2) = 99 : item409(3) = 7.42
        j30opt(409) = item409
        ' Group 42 fills indices 410 to 419. Durations run from 49 to 82, and the largest solve
        ' time is 0.37 at index 413.
        Dim item410(3) As Single
        item410(0) = 42 : item410(1) = 1 : item410(2) = 58 : item410(3) = 0.02
        j30opt(410) = item410
        Dim item411(3) As Single
        item411(0) = 42 : item411(1) = 2 : item411(2) = 50 : item411(3) = 0.23
        j30opt(411) = item411
        Dim item412(3) As Single
        item412(0) = 42 : item412(1) = 3 : item412(2) = 60 : item412(3) = 0.05
        j30opt(412) = item412
        Dim item413(3) As Single
        item413(0) = 42 : item413(1) = 4 : item413(2) = 49 : item413(3) = 0.37
        j30opt(413) = item413
        Dim item414(3) As Single
        item414(0) = 42 : item414(1) = 5 : item414(2) = 52 : item414(3) = 0.01
        j30opt(414) = item414
        Dim item415(3) As Single
        item415(0) = 42 : item415(1) = 6 : item415(2) = 66 : item415(3) = 0.03
        j30opt(415) = item415
        Dim item416(3) As Single
        item416(0) = 42 : item416(1) = 7 : item416(2) = 66 : item416(3) = 0.07
        j30opt(416) = item416
        Dim item417(3) As Single
        ' Index 417 holds 82, group 42's maximum, with 0.12. The 66 appears at indices 415 and
        ' 416, and 60 at 412 and 418.
        item417(0) = 42 : item417(1) = 8 : item417(2) = 82 : item417(3) = 0.12
        j30opt(417) = item417
        Dim item418(3) As Single
        item418(0) = 42 : item418(1) = 9 : item418(2) = 60 : item418(3) = 0.14
        j30opt(418) = item418
        Dim item419(3) As Single
        item419(0) = 42 : item419(1) = 10 : item419(2) = 75 : item419(3) = 0.01
        j30opt(419) = item419
        ' Group 43 fills indices 420 to 429. Durations run from 43 to 67, and the largest solve
        ' time is 0.46 at index 424.
        Dim item420(3) As Single
        item420(0) = 43 : item420(1) = 1 : item420(2) = 55 : item420(3) = 0.14
        j30opt(420) = item420
        Dim item421(3) As Single
        item421(0) = 43 : item421(1) = 2 : item421(2) = 43 : item421(3) = 0.01
        j30opt(421) = item421
        Dim item422(3) As Single
        item422(0) = 43 : item422(1) = 3 : item422(2) = 57 : item422(3) = 0.04
        j30opt(422) = item422
        Dim item423(3) As Single
        item423(0) = 43 : item423(1) = 4 : item423(2) = 67 : item423(3) = 0.01
        j30opt(423) = item423
        Dim item424(3) As Single
        ' Index 424 = (43 - 1) * 10 + 4. Its 0.46 is the only time in group 43 above 0.14.
        item424(0) = 43 : item424(1) = 5 : item424(2) = 64 : item424(3) = 0.46
        j30opt(424) = item424
        Dim item425(3) As Single
        item425(0) = 43 : item425(1) = 6 : item425(2) = 58 : item425(3) = 0.03
        j30opt(425) = item425
        Dim item426(3) As Single
        item426(0) = 43 : item426(1) = 7 : item426(2) = 52 : item426(3) = 0.02
        j30opt(426) = item426
        Dim item427(3) As Single
        item427(0) = 43 : item427(1) = 8 : item427(2) = 62 : item427(3) = 0.02
        j30opt(427) = item427
        Dim item428(3) As Single
        item428(0) = 43 : item428(1) = 9 : item428(2) = 57 : item428(3) = 0.02
        j30opt(428) = item428
        Dim item429(3) As Single
        item429(0) = 43 : item429(1) = 10 : item429(2) = 60 : item429(3) = 0.02
        j30opt(429) = item429
        ' Group 44 fills indices 430 to 439. Durations run from 42 to 64, and every solve time is
        ' 0.01.
        Dim item430(3) As Single
        ' Group 44's durations sum to 541, a mean of 54.1. With every time equal, column 3 gives
        ' no way to rank these rows.
        item430(0) = 44 : item430(1) = 1 : item430(2) = 50 : item430(3) = 0.01
        j30opt(430) = item430
        Dim item431(3) As Single
        item431(0) = 44 : item431(1) = 2 : item431(2) = 54 : item431(3) = 0.01
        j30opt(431) = item431
        Dim item432(3) As Single
        item432(0) = 44 : item432(1) = 3 : item432(2) = 51 : item432(3) = 0.01
        j30opt(432) = item432
        Dim item433(3) As Single
        item433(0) = 44 : item433(1) = 4 : item433(2) = 57 : item433(3) = 0.01
        j30opt(433) = item433
        Dim item434(3) As Single
        item434(0) = 44 : item434(1) = 5 : item434(2) = 55 : item434(3) = 0.01
        j30opt(434) = item434
        Dim item435(3) As Single
        item435(0) = 44 : item435(1) = 6 : item435(2) = 56 : item435(3) = 0.01
        j30opt(435) = item435
        Dim item436(3) As Single
        item436(0) = 44 : item436(1) = 7 : item436(2) = 42 : item436(3) = 0.01
        j30opt(436) = item436
        Dim item437(3) As Single
        item437(0) = 44 : item437(1) = 8 : item437(2) = 49 : item437(3) = 0.01
        j30opt(437) = item437
        Dim item438(3) As Single
        item438(0) = 44 : item438(1) = 9 : item438(2) = 64 : item438(3) = 0.01
        j30opt(438) = item438
        Dim item439(3) As Single
        item439(0) = 44 : item439(1) = 10 : item439(2) = 63 : item439(3) = 0.01
        j30opt(439) = item439
        ' Group 45 fills indices 440 to 449. Durations run from 82 to 129, and the largest solve
        ' time is 8.32 at index 448.
        Dim item440(3) As Single
        ' Group 45's durations sum to 965, a mean of 96.5. The 82 appears at indices 440 and 448,
        ' with times 2.15 and 8.32.
        item440(0) = 45 : item440(1) = 1 : item440(2) = 82 : item440(3) = 2.15
        j30opt(440) = item440
        Dim item441(3) As Single
        ' The 125 here and the 129 at index 445 are the two largest durations in the table. The
        ' next largest is 106, at index 127.
        item441(0) = 45 : item441(1) = 2 : item441(2) = 125 : item441(3) = 0.27
        j30opt(441) = item441
        Dim item442(3) As Single
        item442(0) = 45 : item442(1) = 3 : item442(2) = 92 : item442(3) = 0.6
        j30opt(442) = item442
        Dim item443(3) As Single
        item443(0) = 45 : item443(1) = 4 : item443(2) = 84 : item443(3) = 2.17
        j30opt(443) = item443
        Dim item444(3) As Single
        item444(0) = 45 : item444(1) = 5 : item444(2) = 86 : item444(3) = 0.62
        j30opt(444) = item444
        Dim item445(3) As Single
        ' Index 445 = (45 - 1) * 10 + 5 holds 129 with 1.62. The other large duration, 125 at
        ' index 441, takes only 0.27.
        item445(0) = 45 : item445(1) = 6 : item445(2) = 129 : item445(3) = 1.62
        j30opt(445) = item445
        Dim item446(3) As Single
        item446(0) = 45 : item446(1) = 7 : item446(2) = 101 : item446(3) = 2.08
        j30opt(446) = item446
        Dim item447(3) As Single
        item447(0) = 45 : item447(1) = 8 : item447(2) = 94 : item447(3) = 0.37
        j30opt(447) = item447
        Dim item448(3) As Single
        item448(0) = 45 : item448(1) = 9 : item448(2) = 82 : item448(3) = 8.32
        j30opt(448) = item448
        Dim item449(3) As Single
        item449(0) = 45 : item449(1) = 10 : item449(2) = 90 : item449(3) = 0.38
        j30opt(449) = item449
        ' Group 46 fills indices 450 to 459. Durations run from 49 to 67, and the largest solve
        ' time is 5.89 at index 456.
        Dim item450(3) As Single
        ' Group 46 holds 59 at indices 450, 455 and 456, with times 0.15, 1.7 and 5.89.
        item450(0) = 46 : item450(1) = 1 : item450(2) = 59 : item450(3) = 0.15
        j30opt(450) = item450
        Dim item451(3) As Single
        item451(0) = 46 : item451(1) = 2 : item451(2) = 67 : item451(3) = 1.73
        j30opt(451) = item451
        Dim item452(3) As Single
        item452(0) = 46 : item452(1) = 3 : item452(2) = 65 : item452(3) = 0.59
        j30opt(452) = item452
        Dim item453(3) As Single
        item453(0) = 46 : item453(1) = 4 : item453(2) = 64 : item453(3) = 0.09
        j30opt(453) = item453
        Dim item454(3) As Single
        item454(0) = 46 : item454(1) = 5 : item454(2) = 57 : item454(3) = 0.34
        j30opt(454) = item454
        Dim item455(3) As Single
        item455(0) = 46 : item455(1) = 6 : item455(2) = 59 : item455(3) = 1.7
        j30opt(455) = item455
        Dim item456(3) As Single
        item456(0) = 46 : item456(1) = 7 : item456(2) = 59 : item456(3) = 5.89
        j30opt(456) = item456
        Dim item457(3) As Single
        item457(0) = 46 : item457(1) = 8 : item457(2) = 58 : item457(3) = 0.6
        j30opt(457) = item457
        Dim item458(3) As Single
        item458(0) = 46 : item458(1) = 9 : item458(2) = 49 : item458(3) = 0.25
        j30opt(458) = item458
        Dim item459(3) As Single
        item459(0) = 46 : item459(1) = 10 : item459(2) = 55 : item459(3) = 1.39
        j30opt(459) = item459
        ' Group 47 fills indices 460 to 469. Durations run from 47 to 66, and the largest solve
        ' time is 0.39 at index 469.
        Dim item460(3) As Single
        item460(0) = 47 : item460(1) = 1 : item460(2) = 58 : item460(3) = 0.02
        j30opt(460) = item460
        Dim item461(3) As Single
        item461(0) = 47 : item461(1) = 2 : item461(2) = 59 : item461(3) = 0.02
        j30opt(461) = item461
        Dim item462(3) As Single
        item462(0) = 47 : item462(1) = 3 : item462(2) = 55 : item462(3) = 0.06
        j30opt(462) = item462
        Dim item463(3) As Single
        item463(0) = 47 : item463(1) = 4 : item463(2) = 49 : item463(3) = 0.03
        j30opt(463) = item463
        Dim item464(3) As Single
        item464(0) = 47 : item464(1) = 5 : item464(2) = 47 : item464(3) = 0.04
        j30opt(464) = item464
        Dim item465(3) As Single
        item465(0) = 47 : item465(1) = 6 : item465(2) = 53 : item465(3) = 0.22
        j30opt(465) = item465
        Dim item466(3) As Single
        ' Index 466 holds 66, group 47's largest duration, with 0.06. Its largest time, 0.39,
        ' belongs to the 60 at index 469.
        item466(0) = 47 : item466(1) = 7 : item466(2) = 66 : item466(3) = 0.06
        j30opt(466) = item466
        Dim item467(3) As Single
        item467(0) = 47 : item467(1) = 8 : item467(2) = 48 : item467(3) = 0.01
        j30opt(467) = item467
        Dim item468(3) As Single
        item468(0) = 47 : item468(1) = 9 : item468(2) = 65 : item468(3) = 0.01
        j30opt(468) = item468
        Dim item469(3) As Single
        item469(0) = 47 : item469(1) = 10 : item469(2) = 60 : item469(3) = 0.39
        j30opt(469) = item469
        ' Group 48 fills indices 470 to 479. Durations run from 44 to 63. Indices 476 and 478 have
        ' solve time 0, and no other row exceeds 0.02.
        Dim item470(3) As Single
        item470(0) = 48 : item470(1) = 1 : item470(2) = 63 : item470(3) = 0.01
        j30opt(470) = item470
        Dim item471(3) As Single
        item471(0) = 48 : item471(1) = 2 : item471(2) = 54 : item471(3) = 0.02
        j30opt(471) = item471
        Dim item472(3) As Single
        item472(0) = 48 : item472(1) = 3 : item472(2) = 50 : item472(3) = 0.01
        j30opt(472) = item472
        Dim item473(3) As Single
        item473(0) = 48 : item473(1) = 4 : item473(2) = 57 : item473(3) = 0.01
        j30opt(473) = item473
        Dim item474(3) As Single
        item474(0) = 48 : item474(1) = 5 : item474(2) = 58 : item474(3) = 0.01
        j30opt(474) = item474
        Dim item475(3) As Single
        item475(0) = 48 : item475(1) = 6 : item475(2) = 58 : item475(3) = 0.01
        j30opt(475) = item475
        Dim item476(3) As Single
        ' Index 476 = (48 - 1) * 10 + 6. Its time of 0 is stored exactly and matches an equality
        ' test against 0.
        item476(0) = 48 : item476(1) = 7 : item476(2) = 55 : item476(3) = 0
        j30opt(476) = item476
        Dim item477(3) As Single
        item477(0) = 48 : item477(1) = 8 : item477(2) = 44 : item477(3) = 0.01
        j30opt(477) = item477
        Dim item478(3) As Single
        item478(0) = 48 : item478(1) = 9 : item478(2) = 59 : item478(3) = 0
        j30opt(478) = item478
        Dim item479(3) As Single
        ' This is the final row of data: 479 \ 10 + 1 = 48 and 479 Mod 10 + 1 = 10, matching
        ' columns 0 and 1.
        item479(0) = 48 : item479(1) = 10 : item479(2) = 54 : item479(3) = 0.01
        ' Index 479 is the last slot the declaration provides. Storing a further row at index 480
        ' throws IndexOutOfRangeException unless the bound on j30opt is raised first.
        j30opt(479) = item479
    End Sub

End Class
