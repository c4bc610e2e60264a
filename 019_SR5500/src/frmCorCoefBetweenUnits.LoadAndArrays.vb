' Builds index arrays over the form's designer controls and, on load, sizes and fills a
' lower-triangular grid of correlation coefficients between channels. InitArray maps each
' coefficient text box to a (row, column) channel pair and to a flat position, and maps panels and
' labels to channel numbers; the Load handler indexes those arrays, so they must be filled first.
' Load works out the channel count from the fader channel configuration and the unit count, and
' shows the matching panels. It then fills the cells from the stored SuiteCorrCoefMatrix suite
' parameter or with zeros, hides the unused panels and fits the window to the last visible one.
' Every visible cell is then made read-only except Ch02/Ch01, which carries the parameter ID and
' the 0 to 1 limits, and a debug-only title click toggles a see-through, borderless look.
Option Strict Off
Option Explicit On

Imports SR5500.clsParamAndMsg

Partial Public Class frmCorCoefBetweenUnits
    Inherits System.Windows.Forms.Form

#Region " Private Methods"
    ''' <summary>
    ''' Fills every control lookup array used by Load, so channel-indexed loops can reach the
    ''' designer controls without naming each one.
    ''' </summary>
    Private Sub InitArray()
        ' Two-dimensional view of the grid: row x is the higher channel and column y is the lower
        ' one, so only cells with y < x exist (2..16 by 1..x-1), and the diagonal and upper
        ' triangle stay unassigned.
        m_txtbcChxChy(2, 1) = txtbcCorCoefCh02Ch01
        m_txtbcChxChy(3, 1) = txtbcCorCoefCh03Ch01
        m_txtbcChxChy(3, 2) = txtbcCorCoefCh03Ch02
        m_txtbcChxChy(4, 1) = txtbcCorCoefCh04Ch01
        m_txtbcChxChy(4, 2) = txtbcCorCoefCh04Ch02
        m_txtbcChxChy(4, 3) = txtbcCorCoefCh04Ch03
        m_txtbcChxChy(5, 1) = txtbcCorCoefCh05Ch01
        m_txtbcChxChy(5, 2) = txtbcCorCoefCh05Ch02
        m_txtbcChxChy(5, 3) = txtbcCorCoefCh05Ch03
        m_txtbcChxChy(5, 4) = txtbcCorCoefCh05Ch04
        m_txtbcChxChy(6, 1) = txtbcCorCoefCh06Ch01
        m_txtbcChxChy(6, 2) = txtbcCorCoefCh06Ch02
        m_txtbcChxChy(6, 3) = txtbcCorCoefCh06Ch03
        m_txtbcChxChy(6, 4) = txtbcCorCoefCh06Ch04
        m_txtbcChxChy(6, 5) = txtbcCorCoefCh06Ch05
        m_txtbcChxChy(7, 1) = txtbcCorCoefCh07Ch01
        m_txtbcChxChy(7, 2) = txtbcCorCoefCh07Ch02
        m_txtbcChxChy(7, 3) = txtbcCorCoefCh07Ch03
        m_txtbcChxChy(7, 4) = txtbcCorCoefCh07Ch04
        m_txtbcChxChy(7, 5) = txtbcCorCoefCh07Ch05
        m_txtbcChxChy(7, 6) = txtbcCorCoefCh07Ch06
        m_txtbcChxChy(8, 1) = txtbcCorCoefCh08Ch01
        m_txtbcChxChy(8, 2) = txtbcCorCoefCh08Ch02
        m_txtbcChxChy(8, 3) = txtbcCorCoefCh08Ch03
        m_txtbcChxChy(8, 4) = txtbcCorCoefCh08Ch04
        m_txtbcChxChy(8, 5) = txtbcCorCoefCh08Ch05
        m_txtbcChxChy(8, 6) = txtbcCorCoefCh08Ch06
        m_txtbcChxChy(8, 7) = txtbcCorCoefCh08Ch07
        m_txtbcChxChy(9, 1) = txtbcCorCoefCh09Ch01
        m_txtbcChxChy(9, 2) = txtbcCorCoefCh09Ch02
        m_txtbcChxChy(9, 3) = txtbcCorCoefCh09Ch03
        m_txtbcChxChy(9, 4) = txtbcCorCoefCh09Ch04
        m_txtbcChxChy(9, 5) = txtbcCorCoefCh09Ch05
        m_txtbcChxChy(9, 6) = txtbcCorCoefCh09Ch06
        m_txtbcChxChy(9, 7) = txtbcCorCoefCh09Ch07
        m_txtbcChxChy(9, 8) = txtbcCorCoefCh09Ch08
        m_txtbcChxChy(10, 1) = txtbcCorCoefCh10Ch01
        m_txtbcChxChy(10, 2) = txtbcCorCoefCh10Ch02
        m_txtbcChxChy(10, 3) = txtbcCorCoefCh10Ch03
        m_txtbcChxChy(10, 4) = txtbcCorCoefCh10Ch04
        m_txtbcChxChy(10, 5) = txtbcCorCoefCh10Ch05
        m_txtbcChxChy(10, 6) = txtbcCorCoefCh10Ch06
        m_txtbcChxChy(10, 7) = txtbcCorCoefCh10Ch07
        m_txtbcChxChy(10, 8) = txtbcCorCoefCh10Ch08
        m_txtbcChxChy(10, 9) = txtbcCorCoefCh10Ch09
        m_txtbcChxChy(11, 1) = txtbcCorCoefCh11Ch01
        m_txtbcChxChy(11, 2) = txtbcCorCoefCh11Ch02
        m_txtbcChxChy(11, 3) = txtbcCorCoefCh11Ch03
        m_txtbcChxChy(11, 4) = txtbcCorCoefCh11Ch04
        m_txtbcChxChy(11, 5) = txtbcCorCoefCh11Ch05
        m_txtbcChxChy(11, 6) = txtbcCorCoefCh11Ch06
        m_txtbcChxChy(11, 7) = txtbcCorCoefCh11Ch07
        m_txtbcChxChy(11, 8) = txtbcCorCoefCh11Ch08
        m_txtbcChxChy(11, 9) = txtbcCorCoefCh11Ch09
        m_txtbcChxChy(11, 10) = txtbcCorCoefCh11Ch10
        m_txtbcChxChy(12, 1) = txtbcCorCoefCh12Ch01
        m_txtbcChxChy(12, 2) = txtbcCorCoefCh12Ch02
        m_txtbcChxChy(12, 3) = txtbcCorCoefCh12Ch03
        m_txtbcChxChy(12, 4) = txtbcCorCoefCh12Ch04
        m_txtbcChxChy(12, 5) = txtbcCorCoefCh12Ch05
        m_txtbcChxChy(12, 6) = txtbcCorCoefCh12Ch06
        m_txtbcChxChy(12, 7) = txtbcCorCoefCh12Ch07
        m_txtbcChxChy(12, 8) = txtbcCorCoefCh12Ch08
        m_txtbcChxChy(12, 9) = txtbcCorCoefCh12Ch09
        m_txtbcChxChy(12, 10) = txtbcCorCoefCh12Ch10
        m_txtbcChxChy(12, 11) = txtbcCorCoefCh12Ch11
        m_txtbcChxChy(13, 1) = txtbcCorCoefCh13Ch01
        m_txtbcChxChy(13, 2) = txtbcCorCoefCh13Ch02
        m_txtbcChxChy(13, 3) = txtbcCorCoefCh13Ch03
        m_txtbcChxChy(13, 4) = txtbcCorCoefCh13Ch04
        m_txtbcChxChy(13, 5) = txtbcCorCoefCh13Ch05
        m_txtbcChxChy(13, 6) = txtbcCorCoefCh13Ch06
        m_txtbcChxChy(13, 7) = txtbcCorCoefCh13Ch07
        m_txtbcChxChy(13, 8) = txtbcCorCoefCh13Ch08
        m_txtbcChxChy(13, 9) = txtbcCorCoefCh13Ch09
        m_txtbcChxChy(13, 10) = txtbcCorCoefCh13Ch10
        m_txtbcChxChy(13, 11) = txtbcCorCoefCh13Ch11
        m_txtbcChxChy(13, 12) = txtbcCorCoefCh13Ch12
        m_txtbcChxChy(14, 1) = txtbcCorCoefCh14Ch01
        m_txtbcChxChy(14, 2) = txtbcCorCoefCh14Ch02
        m_txtbcChxChy(14, 3) = txtbcCorCoefCh14Ch03
        m_txtbcChxChy(14, 4) = txtbcCorCoefCh14Ch04
        m_txtbcChxChy(14, 5) = txtbcCorCoefCh14Ch05
        m_txtbcChxChy(14, 6) = txtbcCorCoefCh14Ch06
        m_txtbcChxChy(14, 7) = txtbcCorCoefCh14Ch07
        m_txtbcChxChy(14, 8) = txtbcCorCoefCh14Ch08
        m_txtbcChxChy(14, 9) = txtbcCorCoefCh14Ch09
        m_txtbcChxChy(14, 10) = txtbcCorCoefCh14Ch10
        m_txtbcChxChy(14, 11) = txtbcCorCoefCh14Ch11
        m_txtbcChxChy(14, 12) = txtbcCorCoefCh14Ch12
        m_txtbcChxChy(14, 13) = txtbcCorCoefCh14Ch13
        m_txtbcChxChy(15, 1) = txtbcCorCoefCh15Ch01
        m_txtbcChxChy(15, 2) = txtbcCorCoefCh15Ch02
        m_txtbcChxChy(15, 3) = txtbcCorCoefCh15Ch03
        m_txtbcChxChy(15, 4) = txtbcCorCoefCh15Ch04
        m_txtbcChxChy(15, 5) = txtbcCorCoefCh15Ch05
        m_txtbcChxChy(15, 6) = txtbcCorCoefCh15Ch06
        m_txtbcChxChy(15, 7) = txtbcCorCoefCh15Ch07
        m_txtbcChxChy(15, 8) = txtbcCorCoefCh15Ch08
        m_txtbcChxChy(15, 9) = txtbcCorCoefCh15Ch09
        m_txtbcChxChy(15, 10) = txtbcCorCoefCh15Ch10
        m_txtbcChxChy(15, 11) = txtbcCorCoefCh15Ch11
        m_txtbcChxChy(15, 12) = txtbcCorCoefCh15Ch12
        m_txtbcChxChy(15, 13) = txtbcCorCoefCh15Ch13
        m_txtbcChxChy(15, 14) = txtbcCorCoefCh15Ch14
        m_txtbcChxChy(16, 1) = txtbcCorCoefCh16Ch01
        m_txtbcChxChy(16, 2) = txtbcCorCoefCh16Ch02
        m_txtbcChxChy(16, 3) = txtbcCorCoefCh16Ch03
        m_txtbcChxChy(16, 4) = txtbcCorCoefCh16Ch04
        m_txtbcChxChy(16, 5) = txtbcCorCoefCh16Ch05
        m_txtbcChxChy(16, 6) = txtbcCorCoefCh16Ch06
        m_txtbcChxChy(16, 7) = txtbcCorCoefCh16Ch07
        m_txtbcChxChy(16, 8) = txtbcCorCoefCh16Ch08
        m_txtbcChxChy(16, 9) = txtbcCorCoefCh16Ch09
        m_txtbcChxChy(16, 10) = txtbcCorCoefCh16Ch10
        m_txtbcChxChy(16, 11) = txtbcCorCoefCh16Ch11
        m_txtbcChxChy(16, 12) = txtbcCorCoefCh16Ch12
        m_txtbcChxChy(16, 13) = txtbcCorCoefCh16Ch13
        m_txtbcChxChy(16, 14) = txtbcCorCoefCh16Ch14
        m_txtbcChxChy(16, 15) = txtbcCorCoefCh16Ch15

        ' Flat view of the same text boxes in row-major order of the lower triangle: the cell for
        ' channels (x, y) sits at (x-1)*(x-2)/2 + y. For example, (4, 2) gives 3*2/2 + 2 = 5, and
        ' (16, 15) gives 15*14/2 + 15 = 120. This order must match the "_"-separated field order
        ' of the stored matrix string that Load reads.
        m_txtbcCorrCoef(1) = txtbcCorCoefCh02Ch01
        m_txtbcCorrCoef(2) = txtbcCorCoefCh03Ch01
        m_txtbcCorrCoef(3) = txtbcCorCoefCh03Ch02

        m_txtbcCorrCoef(4) = txtbcCorCoefCh04Ch01
        m_txtbcCorrCoef(5) = txtbcCorCoefCh04Ch02
        m_txtbcCorrCoef(6) = txtbcCorCoefCh04Ch03

        m_txtbcCorrCoef(7) = txtbcCorCoefCh05Ch01
        m_txtbcCorrCoef(8) = txtbcCorCoefCh05Ch02
        m_txtbcCorrCoef(9) = txtbcCorCoefCh05Ch03
        m_txtbcCorrCoef(10) = txtbcCorCoefCh05Ch04

        m_txtbcCorrCoef(11) = txtbcCorCoefCh06Ch01
        m_txtbcCorrCoef(12) = txtbcCorCoefCh06Ch02
        m_txtbcCorrCoef(13) = txtbcCorCoefCh06Ch03
        m_txtbcCorrCoef(14) = txtbcCorCoefCh06Ch04
        m_txtbcCorrCoef(15) = txtbcCorCoefCh06Ch05

        m_txtbcCorrCoef(16) = txtbcCorCoefCh07Ch01
        m_txtbcCorrCoef(17) = txtbcCorCoefCh07Ch02
        m_txtbcCorrCoef(18) = txtbcCorCoefCh07Ch03
        m_txtbcCorrCoef(19) = txtbcCorCoefCh07Ch04
        m_txtbcCorrCoef(20) = txtbcCorCoefCh07Ch05
        m_txtbcCorrCoef(21) = txtbcCorCoefCh07Ch06

        m_txtbcCorrCoef(22) = txtbcCorCoefCh08Ch01
        m_txtbcCorrCoef(23) = txtbcCorCoefCh08Ch02
        m_txtbcCorrCoef(24) = txtbcCorCoefCh08Ch03
        m_txtbcCorrCoef(25) = txtbcCorCoefCh08Ch04
        m_txtbcCorrCoef(26) = txtbcCorCoefCh08Ch05
        m_txtbcCorrCoef(27) = txtbcCorCoefCh08Ch06
        m_txtbcCorrCoef(28) = txtbcCorCoefCh08Ch07

        m_txtbcCorrCoef(29) = txtbcCorCoefCh09Ch01
        m_txtbcCorrCoef(30) = txtbcCorCoefCh09Ch02
        m_txtbcCorrCoef(31) = txtbcCorCoefCh09Ch03
        m_txtbcCorrCoef(32) = txtbcCorCoefCh09Ch04
        m_txtbcCorrCoef(33) = txtbcCorCoefCh09Ch05
        m_txtbcCorrCoef(34) = txtbcCorCoefCh09Ch06
        m_txtbcCorrCoef(35) = txtbcCorCoefCh09Ch07
        m_txtbcCorrCoef(36) = txtbcCorCoefCh09Ch08

        m_txtbcCorrCoef(37) = txtbcCorCoefCh10Ch01
        m_txtbcCorrCoef(38) = txtbcCorCoefCh10Ch02
        m_txtbcCorrCoef(39) = txtbcCorCoefCh10Ch03
        m_txtbcCorrCoef(40) = txtbcCorCoefCh10Ch04
        m_txtbcCorrCoef(41) = txtbcCorCoefCh10Ch05
        m_txtbcCorrCoef(42) = txtbcCorCoefCh10Ch06
        m_txtbcCorrCoef(43) = txtbcCorCoefCh10Ch07
        m_txtbcCorrCoef(44) = txtbcCorCoefCh10Ch08
        m_txtbcCorrCoef(45) = txtbcCorCoefCh10Ch09

        m_txtbcCorrCoef(46) = txtbcCorCoefCh11Ch01
        m_txtbcCorrCoef(47) = txtbcCorCoefCh11Ch02
        m_txtbcCorrCoef(48) = txtbcCorCoefCh11Ch03
        m_txtbcCorrCoef(49) = txtbcCorCoefCh11Ch04
        m_txtbcCorrCoef(50) = txtbcCorCoefCh11Ch05
        m_txtbcCorrCoef(51) = txtbcCorCoefCh11Ch06
        m_txtbcCorrCoef(52) = txtbcCorCoefCh11Ch07
        m_txtbcCorrCoef(53) = txtbcCorCoefCh11Ch08
        m_txtbcCorrCoef(54) = txtbcCorCoefCh11Ch09
        m_txtbcCorrCoef(55) = txtbcCorCoefCh11Ch10

        m_txtbcCorrCoef(56) = txtbcCorCoefCh12Ch01
        m_txtbcCorrCoef(57) = txtbcCorCoefCh12Ch02
        m_txtbcCorrCoef(58) = txtbcCorCoefCh12Ch03
        m_txtbcCorrCoef(59) = txtbcCorCoefCh12Ch04
        m_txtbcCorrCoef(60) = txtbcCorCoefCh12Ch05
        m_txtbcCorrCoef(61) = txtbcCorCoefCh12Ch06
        m_txtbcCorrCoef(62) = txtbcCorCoefCh12Ch07
        m_txtbcCorrCoef(63) = txtbcCorCoefCh12Ch08
        m_txtbcCorrCoef(64) = txtbcCorCoefCh12Ch09
        m_txtbcCorrCoef(65) = txtbcCorCoefCh12Ch10
        m_txtbcCorrCoef(66) = txtbcCorCoefCh12Ch11

        m_txtbcCorrCoef(67) = txtbcCorCoefCh13Ch01
        m_txtbcCorrCoef(68) = txtbcCorCoefCh13Ch02
        m_txtbcCorrCoef(69) = txtbcCorCoefCh13Ch03
        m_txtbcCorrCoef(70) = txtbcCorCoefCh13Ch04
        m_txtbcCorrCoef(71) = txtbcCorCoefCh13Ch05
        m_txtbcCorrCoef(72) = txtbcCorCoefCh13Ch06
        m_txtbcCorrCoef(73) = txtbcCorCoefCh13Ch07
        m_txtbcCorrCoef(74) = txtbcCorCoefCh13Ch08
        m_txtbcCorrCoef(75) = txtbcCorCoefCh13Ch09
        m_txtbcCorrCoef(76) = txtbcCorCoefCh13Ch10
        m_txtbcCorrCoef(77) = txtbcCorCoefCh13Ch11
        m_txtbcCorrCoef(78) = txtbcCorCoefCh13Ch12

        m_txtbcCorrCoef(79) = txtbcCorCoefCh14Ch01
        m_txtbcCorrCoef(80) = txtbcCorCoefCh14Ch02
        m_txtbcCorrCoef(81) = txtbcCorCoefCh14Ch03
        m_txtbcCorrCoef(82) = txtbcCorCoefCh14Ch04
        m_txtbcCorrCoef(83) = txtbcCorCoefCh14Ch05
        m_txtbcCorrCoef(84) = txtbcCorCoefCh14Ch06
        m_txtbcCorrCoef(85) = txtbcCorCoefCh14Ch07
        m_txtbcCorrCoef(86) = txtbcCorCoefCh14Ch08
        m_txtbcCorrCoef(87) = txtbcCorCoefCh14Ch09
        m_txtbcCorrCoef(88) = txtbcCorCoefCh14Ch10
        m_txtbcCorrCoef(89) = txtbcCorCoefCh14Ch11
        m_txtbcCorrCoef(90) = txtbcCorCoefCh14Ch12
        m_txtbcCorrCoef(91) = txtbcCorCoefCh14Ch13

        m_txtbcCorrCoef(92) = txtbcCorCoefCh15Ch01
        m_txtbcCorrCoef(93) = txtbcCorCoefCh15Ch02
        m_txtbcCorrCoef(94) = txtbcCorCoefCh15Ch03
        m_txtbcCorrCoef(95) = txtbcCorCoefCh15Ch04
        m_txtbcCorrCoef(96) = txtbcCorCoefCh15Ch05
        m_txtbcCorrCoef(97) = txtbcCorCoefCh15Ch06
        m_txtbcCorrCoef(98) = txtbcCorCoefCh15Ch07
        m_txtbcCorrCoef(99) = txtbcCorCoefCh15Ch08
        m_txtbcCorrCoef(100) = txtbcCorCoefCh15Ch09
        m_txtbcCorrCoef(101) = txtbcCorCoefCh15Ch10
        m_txtbcCorrCoef(102) = txtbcCorCoefCh15Ch11
        m_txtbcCorrCoef(103) = txtbcCorCoefCh15Ch12
        m_txtbcCorrCoef(104) = txtbcCorCoefCh15Ch13
        m_txtbcCorrCoef(105) = txtbcCorCoefCh15Ch14

        m_txtbcCorrCoef(106) = txtbcCorCoefCh16Ch01
        m_txtbcCorrCoef(107) = txtbcCorCoefCh16Ch02
        m_txtbcCorrCoef(108) = txtbcCorCoefCh16Ch03
        m_txtbcCorrCoef(109) = txtbcCorCoefCh16Ch04
        m_txtbcCorrCoef(110) = txtbcCorCoefCh16Ch05
        m_txtbcCorrCoef(111) = txtbcCorCoefCh16Ch06
        m_txtbcCorrCoef(112) = txtbcCorCoefCh16Ch07
        m_txtbcCorrCoef(113) = txtbcCorCoefCh16Ch08
        m_txtbcCorrCoef(114) = txtbcCorCoefCh16Ch09
        m_txtbcCorrCoef(115) = txtbcCorCoefCh16Ch10
        m_txtbcCorrCoef(116) = txtbcCorCoefCh16Ch11
        m_txtbcCorrCoef(117) = txtbcCorCoefCh16Ch12
        m_txtbcCorrCoef(118) = txtbcCorCoefCh16Ch13
        m_txtbcCorrCoef(119) = txtbcCorCoefCh16Ch14
        m_txtbcCorrCoef(120) = txtbcCorCoefCh16Ch15


        ' Slot 0 is the range panel and slots 1 to 16 are the per-channel panels, so a loop from 0
        ' to the channel count shows the range panel together with the channel rows.
        m_pnlChx(0) = pnlRange
        m_pnlChx(1) = PnlCh01
        m_pnlChx(2) = PnlCh02
        m_pnlChx(3) = PnlCh03
        m_pnlChx(4) = PnlCh04
        m_pnlChx(5) = PnlCh05
        m_pnlChx(6) = PnlCh06
        m_pnlChx(7) = PnlCh07
        m_pnlChx(8) = PnlCh08
        m_pnlChx(9) = PnlCh09
        m_pnlChx(10) = PnlCh10
        m_pnlChx(11) = PnlCh11
        m_pnlChx(12) = PnlCh12
        m_pnlChx(13) = PnlCh13
        m_pnlChx(14) = PnlCh14
        m_pnlChx(15) = PnlCh15
        m_pnlChx(16) = PnlCh16

        ' Indexed as (unit, channel within unit, label family): channel number = 2*(unit-1) +
        ' second index, e.g. (3, 2, *) is channel 6. The third index picks the lbl_ChNN labels (0)
        ' or the lblChNN labels (1).
        m_lblUxChy(0, 0, 0) = lblCh_Ch
        m_lblUxChy(1, 2, 0) = lbl_Ch02

        m_lblUxChy(2, 1, 0) = lbl_Ch03
        m_lblUxChy(2, 2, 0) = lbl_Ch04

        m_lblUxChy(3, 1, 0) = lbl_Ch05
        m_lblUxChy(3, 2, 0) = lbl_Ch06


        m_lblUxChy(4, 1, 0) = lbl_Ch07
        m_lblUxChy(4, 2, 0) = lbl_Ch08

        m_lblUxChy(5, 1, 0) = lbl_Ch09
        m_lblUxChy(5, 2, 0) = lbl_Ch10

        m_lblUxChy(6, 1, 0) = lbl_Ch11
        m_lblUxChy(6, 2, 0) = lbl_Ch12


        m_lblUxChy(7, 1, 0) = lbl_Ch13
        m_lblUxChy(7, 2, 0) = lbl_Ch14

        m_lblUxChy(8, 1, 0) = lbl_Ch15
        m_lblUxChy(8, 2, 0) = lbl_Ch16

        ' Second family of the same (unit, channel-within-unit) layout, holding the lblChNN
        ' labels.
        m_lblUxChy(1, 1, 1) = lblCh01
        m_lblUxChy(1, 2, 1) = lblCh02

        m_lblUxChy(2, 1, 1) = lblCh03
        m_lblUxChy(2, 2, 1) = lblCh04


        m_lblUxChy(3, 1, 1) = lblCh05
        m_lblUxChy(3, 2, 1) = lblCh06


        m_lblUxChy(4, 1, 1) = lblCh07
        m_lblUxChy(4, 2, 1) = lblCh08


        m_lblUxChy(5, 1, 1) = lblCh09
        m_lblUxChy(5, 2, 1) = lblCh10


        m_lblUxChy(6, 1, 1) = lblCh11
        m_lblUxChy(6, 2, 1) = lblCh12

        m_lblUxChy(7, 1, 1) = lblCh13
        m_lblUxChy(7, 2, 1) = lblCh14

        m_lblUxChy(8, 1, 1) = lblCh15

        ' Channel-numbered lookup of the lbl_ChNN labels; slots 0 and 1 both point at the corner
        ' label lblCh_Ch.
        m_lbl_ChX(0) = lblCh_Ch
        m_lbl_ChX(1) = lblCh_Ch

        m_lbl_ChX(2) = lbl_Ch02

        m_lbl_ChX(3) = lbl_Ch03
        m_lbl_ChX(4) = lbl_Ch04

        m_lbl_ChX(5) = lbl_Ch05
        m_lbl_ChX(6) = lbl_Ch06

        m_lbl_ChX(7) = lbl_Ch07
        m_lbl_ChX(8) = lbl_Ch08

        m_lbl_ChX(9) = lbl_Ch09
        m_lbl_ChX(10) = lbl_Ch10

        m_lbl_ChX(11) = lbl_Ch11
        m_lbl_ChX(12) = lbl_Ch12

        m_lbl_ChX(13) = lbl_Ch13
        m_lbl_ChX(14) = lbl_Ch14

        m_lbl_ChX(15) = lbl_Ch15
        m_lbl_ChX(16) = lbl_Ch16

        ' Channel-numbered lookup of the lblChNN labels, with slot 0 pointing at the corner label.
        m_lblChX(0) = lblCh_Ch
        m_lblChX(1) = lblCh01
        m_lblChX(2) = lblCh02
        m_lblChX(3) = lblCh03
        m_lblChX(4) = lblCh04
        m_lblChX(5) = lblCh05
        m_lblChX(6) = lblCh06
        m_lblChX(7) = lblCh07
        m_lblChX(8) = lblCh08
        m_lblChX(9) = lblCh09
        m_lblChX(10) = lblCh10
        m_lblChX(11) = lblCh11
        m_lblChX(12) = lblCh12
        m_lblChX(13) = lblCh13
        m_lblChX(14) = lblCh14
        m_lblChX(15) = lblCh15

    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Sets up the grid on form load, using the arrays built by InitArray. The order of steps
    ''' matters: the channel count must be fixed before showing panels and filling cells, and the
    ''' window can only be sized and centred after the visibility of each panel is settled.
    ''' </summary>
    Private Sub frmCorCoefBetweenUnits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        Dim szChParamVals As String()
        Dim dblMinVals() As Double = {0.0}
        Dim dblMaxVals() As Double = {1.0}
        Dim iCh02 As Integer
        Dim iCh03 As Integer
        Dim iCh04 As Integer
        Dim iCh05 As Integer
        Dim iCh06 As Integer
        Dim iCh08 As Integer
        Dim iCh09 As Integer
        Dim iCh10 As Integer
        Dim iCh11 As Integer

        ' In single-channel fader mode each unit contributes one channel and setLabelForSingleCh
        ' is applied; in every other mode each unit contributes two, e.g. 3 units give 6 channels.
        If MainMod.APIInterface.Parameter("FaderChanConfig", 0) _
            = APIConv.ChanConfigToString(clsHardwareManager.ChannelConfigModes.SingleChannel) Then
            m_NumOfChannels = m_NumOfUnits
            setLabelForSingleCh()
        Else
            m_NumOfChannels = m_NumOfUnits * 2
        End If


        ' Upper end of the hide loop further down; each supported unit can hold two channels.
        m_MaxNumOfChannelsSupportedInFrm = m_MaxNumOfUnitsSupprtedInFrm * 2
        ' Capping at the panel array's highest index keeps m_pnlChx(m_NumOfChannels) in range for
        ' the sizing code below, even when more units are reported than there are panels.
        m_NumOfChannels = Math.Min(m_NumOfChannels, m_pnlChx.GetUpperBound(0))

        ' Runs from 0 so the range panel is shown too. When a VB For loop finishes, i holds one
        ' past the last value (m_NumOfChannels + 1), and the hide loop below starts from there.
        For i = 0 To m_NumOfChannels

            m_pnlChx(i).Visible = True

        Next i


        ' Only this cell receives the parameter ID, a descriptive name and the single-element 0.0
        ' and 1.0 limit arrays; it is also the one cell left editable at the end of the handler.
        txtbcCorCoefCh02Ch01.ParmID = "SuiteCorrCoefMatrix"
        txtbcCorCoefCh02Ch01.ParmName = "Correlation Coefficient between Ch1 Unit1 and Ch2 Unit2"
        txtbcCorCoefCh02Ch01.MinVals = dblMinVals
        txtbcCorCoefCh02Ch01.MaxVals = dblMaxVals


        ' With no stored matrix, every visible lower-triangle cell is set to "0.00". Cells of
        ' channels above m_NumOfChannels keep whatever text they already had.
        If m_APIInterface.SuiteParamete("SuiteCorrCoefMatrix") = "" Then
            For iCh02 = 2 To m_NumOfChannels
                For iCh03 = 1 To iCh02 - 1
                    m_txtbcChxChy(iCh02, iCh03).text = "0.00"
                Next iCh03
            Next iCh02
        Else
            ' The parsed array's upper bound decides how many flat cells get filled; -1 means the
            ' parser produced no elements.
            iCh04 = APIConv.StringToSuiteCorrCoefMatrix(m_APIInterface.SuiteParamete("SuiteCorrCoefMatrix")).GetUpperBound(0)
            ' A stored string that parses to nothing is treated like a missing one and gives
            ' zeros.
            If iCh04 = -1 Then
                For iCh05 = 2 To m_NumOfChannels
                    For iCh06 = 1 To iCh05 - 1
                        m_txtbcChxChy(iCh05, iCh06).text = "0.00"
                    Next iCh06
                Next iCh05
            Else
                ' The cell texts come from a plain split of the raw string, while the count comes
                ' from the parsed array, so the two must agree in field count for the indexing
                ' below to stay in range.
                szChParamVals = m_APIInterface.SuiteParamete("SuiteCorrCoefMatrix").Split("_"c)
                ' Field k-1 goes to flat cell k. For example, with an upper bound of 2, fields 0,
                ' 1 and 2 fill Ch02Ch01, Ch03Ch01 and Ch03Ch02. The count is not checked against
                ' m_NumOfChannels, so a longer string can fill cells on panels that are then
                ' hidden.
                For iCh08 = 1 To iCh04 + 1
                    m_txtbcCorrCoef(iCh08).text = szChParamVals(iCh08 - 1)
                Next iCh08
            End If
        End If
        ' Unused panels are hidden only when no more units than the form's maximum are present.
        ' Above it, only a message is shown and nothing is hidden.
        If m_NumOfUnits <= m_MaxNumOfUnitsSupprtedInFrm Then
            ' Starts at the value i kept after the show loop, so only panels past the last visible
            ' channel are hidden. With 6 channels and a maximum of 16, panels 7 to 16 are hidden.
            For iCh09 = i To m_MaxNumOfChannelsSupportedInFrm
                m_pnlChx(iCh09).Visible = False
            Next iCh09

        Else
            MessageBox.Show(" This Form is designed to handle max of 8 unit")
        End If


        ' Height minus ClientSize.Height is the title bar and border size. Adding the top of the
        ' base panel, the bottom edge of the last visible channel panel and the bottom panel's
        ' height makes the window end just below the bottom panel, e.g. 30 + 10 + (200 + 25) + 40
        ' = 305.
        Height = Height - ClientSize.Height + pnlBase.Top + _
                 m_pnlChx(m_NumOfChannels).Top + m_pnlChx(m_NumOfChannels).Height + pnlBotton.Height

        ' The width follows the last visible panel plus a fixed margin of 20, so grids with more
        ' channels make the form wider.
        Width = m_pnlChx(m_NumOfChannels).Width + 20


        ' A lower bound keeps small grids (one or two units) from shrinking the window below 312.
        If Width < 312 Then
            Width = 312
        End If
        ' Locks every visible lower-triangle cell for editing; only the cell re-enabled below
        ' stays writable.
        For iCh10 = 2 To m_NumOfChannels
            For iCh11 = 1 To iCh10 - 1
                m_txtbcChxChy(iCh10, iCh11).ReadOnly = True

            Next iCh11
        Next iCh10

        ' Must come after the locking loop, which also covers this cell (row 2, column 1) whenever
        ' there are at least two channels.
        txtbcCorCoefCh02Ch01.ReadOnly = False
        lblRange.Text = "0.00 to 1.00"

        ' The matrix text box and the import button exist on the form but are shown only when
        ' debugging is active.
        If DebugActive Then
            txtbMatrix.Visible = True
            btnImportMatrix.Visible = True
        End If
        ' Runs last so the window is centred using its final, resized dimensions.
        CenterToScreen()
    End Sub
    ''' <summary>
    ''' Debug-only toggle between the normal dialog look and a borderless window whose background is
    ''' see-through.
    ''' </summary>
    Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        If DebugActive Then
            ' A DimGray transparency key marks the see-through state; clearing it and restoring
            ' the system colour and fixed border returns the normal look.
            If Me.TransparencyKey.Equals(Color.DimGray) Then
                Me.BackColor = SystemColors.Control
                Me.TransparencyKey = Color.Empty
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Else
                ' Painting the background with the same colour as the transparency key makes the
                ' form's background see-through, and dropping the border removes the frame as
                ' well.
                Me.BackColor = Color.DimGray
                Me.TransparencyKey = Color.DimGray
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            End If
        End If

    End Sub


#End Region


End Class
