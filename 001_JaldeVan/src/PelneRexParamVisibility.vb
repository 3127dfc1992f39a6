Imports System.Windows

''' <summary>
''' Lookup table of WPF Visibility values: one array per tool type, one per operation type and one
''' for layout. Every value written here is either Visible or Collapsed. Collapsed takes the field
''' out of layout so the remaining fields close up, where Hidden would leave a blank gap. All arrays
''' are Public Shared, so every instance and every caller reads and writes the same storage.
''' </summary>
Public Class PelneRexParamVisibility
    ' Tipi utensili
    Public Shared Drill_Std(0 To 25) As Visibility
    ''' <summary>
    ''' Each tool array spans 0 To 25, which is 26 entries, and New assigns all of them. Reading
    ''' index 26 or higher throws IndexOutOfRangeException instead of falling back to a default.
    ''' </summary>
    Public Shared Drill_Long(0 To 25) As Visibility
    ''' <summary>
    ''' Counting Collapsed entries per tool array gives Drill_Std 8, Drill_Long 6, Saw_Std 5,
    ''' Saw_Flat 5, Mill_Std 3, Mill_NoTip 3, Mortise_Std 5, Chisel_Std 9, Compo 7 and Waterjet 10.
    ''' The other entries of each array's 26 are Visible. For example, Mill_Std(16) reads Visible
    ''' while Drill_Std(16) reads Collapsed, so the same index gives a different answer depending on
    ''' which array is read.
    ''' </summary>
    Public Shared Saw_Std(0 To 25) As Visibility
    Public Shared Saw_Flat(0 To 25) As Visibility
    ''' <summary>
    ''' Each tool array is declared as its own array with its own 26 entries. Two arrays that hold
    ''' the same values now, such as Mill_Std and Mill_NoTip, stop matching as soon as either block,
    ''' or any caller writing to the shared field, changes only one of them.
    ''' </summary>
    Public Shared Mill_Std(0 To 25) As Visibility
    Public Shared Mill_NoTip(0 To 25) As Visibility
    Public Shared Mortise_Std(0 To 25) As Visibility
    Public Shared Chisel_Std(0 To 25) As Visibility
    Public Shared Compo(0 To 25) As Visibility
    ''' <summary>
    ''' Waterjet collapses 6, 7, 13, 15, 16 and 17 in addition to 2, 3, 19 and 20, which most tool
    ''' arrays collapse; the mill arrays and Mortise_Std are the ones that show 3.
    ''' </summary>
    Public Shared Waterjet(0 To 25) As Visibility

    ' Tipi lavorazioni
    Public Shared Milling(0 To 115) As Visibility
    ''' <summary>
    ''' Each operation array spans 0 To 115, which is 116 entries. New assigns 0 through 71 plus 102
    ''' and 103, 74 entries in all. The other 42 (72 to 101 and 104 to 115) keep the Visibility
    ''' default, which is Visible because Visible is the enum's zero value.
    ''' </summary>
    Public Shared Drilling(0 To 115) As Visibility
    ''' <summary>
    ''' An operation array accepts any index from 0 to 115. Reading 116 or more, or a negative
    ''' index, throws IndexOutOfRangeException, so a computed index has to stay inside that range.
    ''' </summary>
    Public Shared Sawing(0 To 115) As Visibility
    Public Shared Pocketing(0 To 115) As Visibility
    ''' <summary>
    ''' Counting Visible entries over indices 0 to 71 gives Milling 35, Drilling 16, Sawing 27,
    ''' Pocketing 22, Mortising 11, Sawroughing 17, Sawfinishing 18, GenMachining 14, Chiseling 15,
    ''' Waterjetting 48 and FiveAxMachining 14. Above 71 every operation array reads the same way at
    ''' each index, so those entries add the same amount to every count.
    ''' </summary>
    Public Shared Mortising(0 To 115) As Visibility
    Public Shared Sawroughing(0 To 115) As Visibility
    Public Shared Sawfinishing(0 To 115) As Visibility
    Public Shared GenMachining(0 To 115) As Visibility
    ''' <summary>
    ''' Chiseling matches no other operation array over the assigned indices. It differs from
    ''' GenMachining and FiveAxMachining at seven indices: 2, 10, 12, 23, 24, 38 and 49.
    ''' </summary>
    Public Shared Chiseling(0 To 115) As Visibility
    Public Shared Waterjetting(0 To 115) As Visibility
    Public Shared FiveAxMachining(0 To 115) As Visibility

    ' Layout
    Public Shared OperationDisposition(0 To 49) As Visibility

    ''' <summary>
    ''' The shared arrays are filled by the shared constructor, which runs once before any of them
    ''' is first read. Each block writes only its own array, so the order of the blocks has no
    ''' effect on the result.
    ''' </summary>
    Shared Sub New()
        ' Tipi Utensili

        Drill_Std(0) = Visibility.Visible
        ' Across all tool arrays, index 2, 19 and 20 are Collapsed and 21 through 25 are Visible.
        ' A tool array added with different values there would be the only one to show or hide
        ' those fields.
        Drill_Std(1) = Visibility.Visible
        Drill_Std(2) = Visibility.Collapsed
        ' Index 3 is Visible only for Mill_Std, Mill_NoTip and Mortise_Std.
        Drill_Std(3) = Visibility.Collapsed
        ' Indices 1, 4, 5 and 9 through 12 are Visible in every tool array, as 21 to 25 are, so
        ' the tool type never changes whether these fields show.
        Drill_Std(4) = Visibility.Visible
        Drill_Std(5) = Visibility.Visible
        Drill_Std(6) = Visibility.Visible
        Drill_Std(7) = Visibility.Visible
        Drill_Std(8) = Visibility.Visible
        Drill_Std(9) = Visibility.Visible
        Drill_Std(10) = Visibility.Visible
        Drill_Std(11) = Visibility.Visible
        Drill_Std(12) = Visibility.Visible
        ' Drill_Std and Drill_Long differ only at 13 and 14, which are Collapsed here and Visible
        ' for Drill_Long. Every other index matches, so a change meant for both drill types has to
        ' be made in both blocks.
        Drill_Std(13) = Visibility.Collapsed
        ' Across the ten tool arrays, 14 is Collapsed only here, and 13 only here and in Waterjet.
        ' Every other tool array shows both.
        Drill_Std(14) = Visibility.Collapsed
        Drill_Std(15) = Visibility.Visible
        ' Index 16 is Visible only for Mill_Std and Mill_NoTip. Every other tool type collapses
        ' it.
        Drill_Std(16) = Visibility.Collapsed
        ' Drill_Std shows 17 but collapses 18. The saw, mill and mortise arrays show both,
        ' Chisel_Std collapses both, and Waterjet collapses 17 while showing 18. The pair 17 and
        ' 18 therefore takes all four combinations across the tool arrays.
        Drill_Std(17) = Visibility.Visible
        ' Index 18 is Collapsed for both drill types, Chisel_Std and Compo, and Visible for the
        ' saw, mill, mortise and waterjet types.
        Drill_Std(18) = Visibility.Collapsed
        Drill_Std(19) = Visibility.Collapsed
        Drill_Std(20) = Visibility.Collapsed
        Drill_Std(21) = Visibility.Visible
        Drill_Std(22) = Visibility.Visible
        Drill_Std(23) = Visibility.Visible
        Drill_Std(24) = Visibility.Visible
        Drill_Std(25) = Visibility.Visible

        ' Every index written in this constructor lies inside its array's declared bounds. A write
        ' outside them would throw from the shared constructor. The type would then fail to
        ' initialize, and every later access to any of these arrays would raise
        ' TypeInitializationException instead of returning a value.
        Drill_Long(0) = Visibility.Visible
        Drill_Long(1) = Visibility.Visible
        Drill_Long(2) = Visibility.Collapsed
        Drill_Long(3) = Visibility.Collapsed
        Drill_Long(4) = Visibility.Visible
        Drill_Long(5) = Visibility.Visible
        Drill_Long(6) = Visibility.Visible
        Drill_Long(7) = Visibility.Visible
        Drill_Long(8) = Visibility.Visible
        Drill_Long(9) = Visibility.Visible
        Drill_Long(10) = Visibility.Visible
        Drill_Long(11) = Visibility.Visible
        Drill_Long(12) = Visibility.Visible
        Drill_Long(13) = Visibility.Visible
        Drill_Long(14) = Visibility.Visible
        Drill_Long(15) = Visibility.Visible
        Drill_Long(16) = Visibility.Collapsed
        Drill_Long(17) = Visibility.Visible
        ' Index 18 is the one entry where Drill_Long differs from Saw_Std and Saw_Flat, which show
        ' it. At every other index from 0 to 25 the three arrays agree.
        Drill_Long(18) = Visibility.Collapsed
        Drill_Long(19) = Visibility.Collapsed
        Drill_Long(20) = Visibility.Collapsed
        Drill_Long(21) = Visibility.Visible
        Drill_Long(22) = Visibility.Visible
        Drill_Long(23) = Visibility.Visible
        Drill_Long(24) = Visibility.Visible
        Drill_Long(25) = Visibility.Visible

        ' Saw_Std and Saw_Flat hold identical values at all 26 indices. Keeping them aligned means
        ' editing both blocks.
        Saw_Std(0) = Visibility.Visible
        Saw_Std(1) = Visibility.Visible
        Saw_Std(2) = Visibility.Collapsed
        Saw_Std(3) = Visibility.Collapsed
        Saw_Std(4) = Visibility.Visible
        Saw_Std(5) = Visibility.Visible
        Saw_Std(6) = Visibility.Visible
        Saw_Std(7) = Visibility.Visible
        Saw_Std(8) = Visibility.Visible
        Saw_Std(9) = Visibility.Visible
        Saw_Std(10) = Visibility.Visible
        Saw_Std(11) = Visibility.Visible
        Saw_Std(12) = Visibility.Visible
        Saw_Std(13) = Visibility.Visible
        Saw_Std(14) = Visibility.Visible
        Saw_Std(15) = Visibility.Visible
        Saw_Std(16) = Visibility.Collapsed
        Saw_Std(17) = Visibility.Visible
        Saw_Std(18) = Visibility.Visible
        Saw_Std(19) = Visibility.Collapsed
        Saw_Std(20) = Visibility.Collapsed
        Saw_Std(21) = Visibility.Visible
        Saw_Std(22) = Visibility.Visible
        Saw_Std(23) = Visibility.Visible
        Saw_Std(24) = Visibility.Visible
        Saw_Std(25) = Visibility.Visible

        Saw_Flat(0) = Visibility.Visible
        Saw_Flat(1) = Visibility.Visible
        Saw_Flat(2) = Visibility.Collapsed
        Saw_Flat(3) = Visibility.Collapsed
        Saw_Flat(4) = Visibility.Visible
        Saw_Flat(5) = Visibility.Visible
        Saw_Flat(6) = Visibility.Visible
        Saw_Flat(7) = Visibility.Visible
        Saw_Flat(8) = Visibility.Visible
        Saw_Flat(9) = Visibility.Visible
        Saw_Flat(10) = Visibility.Visible
        Saw_Flat(11) = Visibility.Visible
        Saw_Flat(12) = Visibility.Visible
        Saw_Flat(13) = Visibility.Visible
        Saw_Flat(14) = Visibility.Visible
        Saw_Flat(15) = Visibility.Visible
        Saw_Flat(16) = Visibility.Collapsed
        Saw_Flat(17) = Visibility.Visible
        Saw_Flat(18) = Visibility.Visible
        Saw_Flat(19) = Visibility.Collapsed
        Saw_Flat(20) = Visibility.Collapsed
        Saw_Flat(21) = Visibility.Visible
        Saw_Flat(22) = Visibility.Visible
        Saw_Flat(23) = Visibility.Visible
        Saw_Flat(24) = Visibility.Visible
        Saw_Flat(25) = Visibility.Visible

        ' Mill_Std and Mill_NoTip hold identical values at all 26 indices. They are the only tool
        ' types that show 16.
        Mill_Std(0) = Visibility.Visible
        Mill_Std(1) = Visibility.Visible
        Mill_Std(2) = Visibility.Collapsed
        Mill_Std(3) = Visibility.Visible
        Mill_Std(4) = Visibility.Visible
        Mill_Std(5) = Visibility.Visible
        Mill_Std(6) = Visibility.Visible
        Mill_Std(7) = Visibility.Visible
        Mill_Std(8) = Visibility.Visible
        Mill_Std(9) = Visibility.Visible
        Mill_Std(10) = Visibility.Visible
        Mill_Std(11) = Visibility.Visible
        Mill_Std(12) = Visibility.Visible
        Mill_Std(13) = Visibility.Visible
        Mill_Std(14) = Visibility.Visible
        Mill_Std(15) = Visibility.Visible
        Mill_Std(16) = Visibility.Visible
        Mill_Std(17) = Visibility.Visible
        ' The mill arrays collapse only 2, 19 and 20, and those three are Collapsed in every tool
        ' array. A mill lookup therefore shows every tool field that any tool type shows, and any
        ' index Collapsed here is Collapsed in every tool array.
        Mill_Std(18) = Visibility.Visible
        Mill_Std(19) = Visibility.Collapsed
        Mill_Std(20) = Visibility.Collapsed
        Mill_Std(21) = Visibility.Visible
        Mill_Std(22) = Visibility.Visible
        Mill_Std(23) = Visibility.Visible
        Mill_Std(24) = Visibility.Visible
        Mill_Std(25) = Visibility.Visible

        ' Mill_NoTip is filled by its own 26 writes rather than copied from Mill_Std. The two
        ' arrays match only because each block repeats the same values.
        Mill_NoTip(0) = Visibility.Visible
        Mill_NoTip(1) = Visibility.Visible
        Mill_NoTip(2) = Visibility.Collapsed
        Mill_NoTip(3) = Visibility.Visible
        Mill_NoTip(4) = Visibility.Visible
        Mill_NoTip(5) = Visibility.Visible
        Mill_NoTip(6) = Visibility.Visible
        Mill_NoTip(7) = Visibility.Visible
        Mill_NoTip(8) = Visibility.Visible
        Mill_NoTip(9) = Visibility.Visible
        Mill_NoTip(10) = Visibility.Visible
        Mill_NoTip(11) = Visibility.Visible
        Mill_NoTip(12) = Visibility.Visible
        Mill_NoTip(13) = Visibility.Visible
        Mill_NoTip(14) = Visibility.Visible
        Mill_NoTip(15) = Visibility.Visible
        Mill_NoTip(16) = Visibility.Visible
        Mill_NoTip(17) = Visibility.Visible
        Mill_NoTip(18) = Visibility.Visible
        Mill_NoTip(19) = Visibility.Collapsed
        Mill_NoTip(20) = Visibility.Collapsed
        Mill_NoTip(21) = Visibility.Visible
        Mill_NoTip(22) = Visibility.Visible
        Mill_NoTip(23) = Visibility.Visible
        Mill_NoTip(24) = Visibility.Visible
        Mill_NoTip(25) = Visibility.Visible

        ' Mortise_Std matches Saw_Std except at index 0, Collapsed here, and index 3, Visible
        ' here. Index 0 is Collapsed only for Mortise_Std and Compo.
        Mortise_Std(0) = Visibility.Collapsed
        Mortise_Std(1) = Visibility.Visible
        Mortise_Std(2) = Visibility.Collapsed
        ' Mortise_Std is the only tool array that collapses 0 yet shows 3. Compo collapses both,
        ' and the mill arrays show both.
        Mortise_Std(3) = Visibility.Visible
        Mortise_Std(4) = Visibility.Visible
        Mortise_Std(5) = Visibility.Visible
        Mortise_Std(6) = Visibility.Visible
        Mortise_Std(7) = Visibility.Visible
        Mortise_Std(8) = Visibility.Visible
        Mortise_Std(9) = Visibility.Visible
        Mortise_Std(10) = Visibility.Visible
        Mortise_Std(11) = Visibility.Visible
        Mortise_Std(12) = Visibility.Visible
        Mortise_Std(13) = Visibility.Visible
        Mortise_Std(14) = Visibility.Visible
        Mortise_Std(15) = Visibility.Visible
        Mortise_Std(16) = Visibility.Collapsed
        Mortise_Std(17) = Visibility.Visible
        Mortise_Std(18) = Visibility.Visible
        Mortise_Std(19) = Visibility.Collapsed
        Mortise_Std(20) = Visibility.Collapsed
        Mortise_Std(21) = Visibility.Visible
        Mortise_Std(22) = Visibility.Visible
        Mortise_Std(23) = Visibility.Visible
        Mortise_Std(24) = Visibility.Visible
        Mortise_Std(25) = Visibility.Visible

        ' Only Chisel_Std collapses 8. Indices 15 and 17 are Collapsed only here and in Waterjet.
        Chisel_Std(0) = Visibility.Visible
        Chisel_Std(1) = Visibility.Visible
        Chisel_Std(2) = Visibility.Collapsed
        Chisel_Std(3) = Visibility.Collapsed
        Chisel_Std(4) = Visibility.Visible
        Chisel_Std(5) = Visibility.Visible
        Chisel_Std(6) = Visibility.Visible
        Chisel_Std(7) = Visibility.Visible
        Chisel_Std(8) = Visibility.Collapsed
        Chisel_Std(9) = Visibility.Visible
        Chisel_Std(10) = Visibility.Visible
        Chisel_Std(11) = Visibility.Visible
        Chisel_Std(12) = Visibility.Visible
        Chisel_Std(13) = Visibility.Visible
        Chisel_Std(14) = Visibility.Visible
        ' From 15 through 20 every Chisel_Std entry is Collapsed, a run of six. No other tool
        ' array has a run of Collapsed entries longer than three.
        Chisel_Std(15) = Visibility.Collapsed
        Chisel_Std(16) = Visibility.Collapsed
        Chisel_Std(17) = Visibility.Collapsed
        Chisel_Std(18) = Visibility.Collapsed
        Chisel_Std(19) = Visibility.Collapsed
        Chisel_Std(20) = Visibility.Collapsed
        Chisel_Std(21) = Visibility.Visible
        Chisel_Std(22) = Visibility.Visible
        Chisel_Std(23) = Visibility.Visible
        Chisel_Std(24) = Visibility.Visible
        Chisel_Std(25) = Visibility.Visible

        ' Compo matches Drill_Long except at index 0, which is Collapsed here.
        Compo(0) = Visibility.Collapsed
        Compo(1) = Visibility.Visible
        Compo(2) = Visibility.Collapsed
        Compo(3) = Visibility.Collapsed
        Compo(4) = Visibility.Visible
        Compo(5) = Visibility.Visible
        Compo(6) = Visibility.Visible
        Compo(7) = Visibility.Visible
        Compo(8) = Visibility.Visible
        Compo(9) = Visibility.Visible
        Compo(10) = Visibility.Visible
        Compo(11) = Visibility.Visible
        Compo(12) = Visibility.Visible
        ' Compo shows 13 and 14, as Drill_Long does, so it differs from Drill_Std at exactly three
        ' indices: 0, 13 and 14.
        Compo(13) = Visibility.Visible
        Compo(14) = Visibility.Visible
        Compo(15) = Visibility.Visible
        Compo(16) = Visibility.Collapsed
        Compo(17) = Visibility.Visible
        Compo(18) = Visibility.Collapsed
        Compo(19) = Visibility.Collapsed
        Compo(20) = Visibility.Collapsed
        Compo(21) = Visibility.Visible
        Compo(22) = Visibility.Visible
        Compo(23) = Visibility.Visible
        Compo(24) = Visibility.Visible
        Compo(25) = Visibility.Visible

        ' Waterjet is the only tool type with 6 and 7 Collapsed.
        Waterjet(0) = Visibility.Visible
        Waterjet(1) = Visibility.Visible
        Waterjet(2) = Visibility.Collapsed
        Waterjet(3) = Visibility.Collapsed
        Waterjet(4) = Visibility.Visible
        Waterjet(5) = Visibility.Visible
        Waterjet(6) = Visibility.Collapsed
        Waterjet(7) = Visibility.Collapsed
        Waterjet(8) = Visibility.Visible
        Waterjet(9) = Visibility.Visible
        Waterjet(10) = Visibility.Visible
        Waterjet(11) = Visibility.Visible
        Waterjet(12) = Visibility.Visible
        ' Waterjet collapses 13 while keeping 14 Visible. Drill_Std collapses both and is the only
        ' other tool array that hides 13.
        Waterjet(13) = Visibility.Collapsed
        Waterjet(14) = Visibility.Visible
        Waterjet(15) = Visibility.Collapsed
        Waterjet(16) = Visibility.Collapsed
        Waterjet(17) = Visibility.Collapsed
        Waterjet(18) = Visibility.Visible
        Waterjet(19) = Visibility.Collapsed
        Waterjet(20) = Visibility.Collapsed
        Waterjet(21) = Visibility.Visible
        Waterjet(22) = Visibility.Visible
        Waterjet(23) = Visibility.Visible
        Waterjet(24) = Visibility.Visible
        Waterjet(25) = Visibility.Visible

        ' Tipi Lavorazione
        '   Milling
        Milling(0) = Visibility.Visible
        ' Across all eleven operation arrays, 0, 19 and 43 to 46 are Visible, and 18, 39, 40, 48,
        ' 102 and 103 are Collapsed. A field at one of these indices is shown or hidden regardless
        ' of which operation type is selected.
        Milling(1) = Visibility.Visible
        ' Index 1 is Visible only for Milling and Waterjetting. Index 2 is Visible for Milling,
        ' Sawing, Chiseling and Waterjetting. Pocketing shares many early values with Milling but
        ' collapses both.
        Milling(2) = Visibility.Visible
        ' Index 3 is Visible only for Sawing, Sawroughing and Sawfinishing. A field at 3 appears
        ' for those three operation arrays and for no other.
        Milling(3) = Visibility.Collapsed
        ' Indices 4 and 6 are Visible for Milling, Sawing, Pocketing and Waterjetting and
        ' Collapsed in the other seven operation arrays. Index 5, between them, is Visible only
        ' for Sawing.
        Milling(4) = Visibility.Visible
        Milling(5) = Visibility.Collapsed
        Milling(6) = Visibility.Visible
        ' Index 7 is Collapsed in all eleven operation arrays, and so are 50 to 54. A field placed
        ' at any of these indices never appears for any operation type through these arrays.
        Milling(7) = Visibility.Collapsed
        ' Index 8 is Visible for Milling, Sawing, Sawroughing, Sawfinishing and Waterjetting.
        ' Index 9, right after it, is Visible only for Sawroughing and Sawfinishing.
        Milling(8) = Visibility.Visible
        Milling(9) = Visibility.Collapsed
        Milling(10) = Visibility.Visible
        Milling(11) = Visibility.Visible
        Milling(12) = Visibility.Visible
        Milling(13) = Visibility.Visible
        Milling(14) = Visibility.Visible
        ' Indices 15 and 16 are Visible for Milling, Sawing, Pocketing, GenMachining,
        ' FiveAxMachining, Chiseling and Waterjetting. They are Collapsed for Drilling, Mortising,
        ' Sawroughing and Sawfinishing.
        Milling(15) = Visibility.Visible
        Milling(16) = Visibility.Visible
        ' Index 17 is Visible only for Milling, Sawing, Pocketing and Waterjetting. GenMachining,
        ' FiveAxMachining and Chiseling show 15 and 16 but collapse 17.
        Milling(17) = Visibility.Visible
        Milling(18) = Visibility.Collapsed
        Milling(19) = Visibility.Visible
        ' Indices 20, 21 and 22 are Visible only for Drilling; all ten other operation arrays
        ' collapse them.
        Milling(20) = Visibility.Collapsed
        Milling(21) = Visibility.Collapsed
        Milling(22) = Visibility.Collapsed
        ' Index 23 is Collapsed only for Mortising, GenMachining and FiveAxMachining. The other
        ' eight operation arrays show it, Drilling and Chiseling included.
        Milling(23) = Visibility.Visible
        Milling(24) = Visibility.Collapsed
        ' From 25 to 38 Milling and Waterjetting show every entry. In the same range Sawing shows
        ' only 37 and 38, Pocketing only 29, 31 and 33, and Chiseling only 38. Drilling,
        ' Mortising, Sawroughing, Sawfinishing, GenMachining and FiveAxMachining show none of
        ' them.
        Milling(25) = Visibility.Visible
        Milling(26) = Visibility.Visible
        Milling(27) = Visibility.Visible
        Milling(28) = Visibility.Visible
        Milling(29) = Visibility.Visible
        Milling(30) = Visibility.Visible
        Milling(31) = Visibility.Visible
        Milling(32) = Visibility.Visible
        Milling(33) = Visibility.Visible
        Milling(34) = Visibility.Visible
        Milling(35) = Visibility.Visible
        Milling(36) = Visibility.Visible
        Milling(37) = Visibility.Visible
        Milling(38) = Visibility.Visible
        Milling(39) = Visibility.Collapsed
        Milling(40) = Visibility.Collapsed
        Milling(41) = Visibility.Collapsed
        Milling(42) = Visibility.Collapsed
        Milling(43) = Visibility.Visible
        Milling(44) = Visibility.Visible
        Milling(45) = Visibility.Visible
        Milling(46) = Visibility.Visible
        ' Index 47 is Visible only for Milling and Waterjetting.
        Milling(47) = Visibility.Visible
        Milling(48) = Visibility.Collapsed
        Milling(49) = Visibility.Collapsed
        Milling(50) = Visibility.Collapsed
        Milling(51) = Visibility.Collapsed
        Milling(52) = Visibility.Collapsed
        Milling(53) = Visibility.Collapsed
        Milling(54) = Visibility.Collapsed
        Milling(55) = Visibility.Collapsed
        Milling(56) = Visibility.Collapsed
        Milling(57) = Visibility.Collapsed
        ' Milling shows 35 of the 59 entries from 0 to 58, and Waterjetting holds the same values
        ' there. Waterjetting's 48 Visible entries below 72 are therefore those 35 plus the 13
        ' from 59 to 71.
        Milling(58) = Visibility.Collapsed
        ' From 59 to 71 Milling collapses what Waterjetting shows. Below 59 the two arrays hold
        ' the same values, so a shared change below 59 belongs in both blocks.
        Milling(59) = Visibility.Collapsed
        Milling(60) = Visibility.Collapsed
        Milling(61) = Visibility.Collapsed
        Milling(62) = Visibility.Collapsed
        Milling(63) = Visibility.Collapsed
        Milling(64) = Visibility.Collapsed
        Milling(65) = Visibility.Collapsed
        Milling(66) = Visibility.Collapsed
        Milling(67) = Visibility.Collapsed
        Milling(68) = Visibility.Collapsed
        Milling(69) = Visibility.Collapsed
        Milling(70) = Visibility.Collapsed
        Milling(71) = Visibility.Collapsed
        ' 102 and 103 are set explicitly, while the entries from 72 to 101 between them are not
        ' assigned and stay Visible.
        Milling(102) = Visibility.Collapsed
        Milling(103) = Visibility.Collapsed

        '   Drilling
        Drilling(0) = Visibility.Visible
        ' Drilling collapses all of 1 to 9, as Mortising, GenMachining and FiveAxMachining do.
        ' These four are the only operation arrays that show nothing between 0 and 10.
        Drilling(1) = Visibility.Collapsed
        Drilling(2) = Visibility.Collapsed
        Drilling(3) = Visibility.Collapsed
        Drilling(4) = Visibility.Collapsed
        Drilling(5) = Visibility.Collapsed
        Drilling(6) = Visibility.Collapsed
        Drilling(7) = Visibility.Collapsed
        Drilling(8) = Visibility.Collapsed
        Drilling(9) = Visibility.Collapsed
        ' Indices 11, 13 and 14 are Visible in all eleven operation arrays, so no operation type
        ' hides them. Indices 10 and 12 fall short of that only because of Chiseling.
        Drilling(10) = Visibility.Visible
        Drilling(11) = Visibility.Visible
        Drilling(12) = Visibility.Visible
        Drilling(13) = Visibility.Visible
        Drilling(14) = Visibility.Visible
        ' Drilling collapses 15 to 18, so its Visible run from 10 ends at 14. In GenMachining and
        ' FiveAxMachining the same run continues to 16.
        Drilling(15) = Visibility.Collapsed
        Drilling(16) = Visibility.Collapsed
        Drilling(17) = Visibility.Collapsed
        Drilling(18) = Visibility.Collapsed
        Drilling(19) = Visibility.Visible
        ' Drilling matches Mortising except at 20 to 24, which are Visible here and Collapsed
        ' there. Index 24 is Visible only here and in Chiseling.
        Drilling(20) = Visibility.Visible
        Drilling(21) = Visibility.Visible
        Drilling(22) = Visibility.Visible
        Drilling(23) = Visibility.Visible
        Drilling(24) = Visibility.Visible
        ' From 25 to 42, and again from 47 to 71, every Drilling entry is Collapsed. Above 24 only
        ' 43 to 46 show.
        Drilling(25) = Visibility.Collapsed
        Drilling(26) = Visibility.Collapsed
        Drilling(27) = Visibility.Collapsed
        Drilling(28) = Visibility.Collapsed
        Drilling(29) = Visibility.Collapsed
        Drilling(30) = Visibility.Collapsed
        Drilling(31) = Visibility.Collapsed
        Drilling(32) = Visibility.Collapsed
        Drilling(33) = Visibility.Collapsed
        Drilling(34) = Visibility.Collapsed
        Drilling(35) = Visibility.Collapsed
        Drilling(36) = Visibility.Collapsed
        Drilling(37) = Visibility.Collapsed
        Drilling(38) = Visibility.Collapsed
        Drilling(39) = Visibility.Collapsed
        Drilling(40) = Visibility.Collapsed
        Drilling(41) = Visibility.Collapsed
        Drilling(42) = Visibility.Collapsed
        Drilling(43) = Visibility.Visible
        Drilling(44) = Visibility.Visible
        Drilling(45) = Visibility.Visible
        Drilling(46) = Visibility.Visible
        Drilling(47) = Visibility.Collapsed
        Drilling(48) = Visibility.Collapsed
        Drilling(49) = Visibility.Collapsed
        Drilling(50) = Visibility.Collapsed
        Drilling(51) = Visibility.Collapsed
        Drilling(52) = Visibility.Collapsed
        Drilling(53) = Visibility.Collapsed
        Drilling(54) = Visibility.Collapsed
        Drilling(55) = Visibility.Collapsed
        Drilling(56) = Visibility.Collapsed
        Drilling(57) = Visibility.Collapsed
        Drilling(58) = Visibility.Collapsed
        Drilling(59) = Visibility.Collapsed
        Drilling(60) = Visibility.Collapsed
        Drilling(61) = Visibility.Collapsed
        Drilling(62) = Visibility.Collapsed
        Drilling(63) = Visibility.Collapsed
        Drilling(64) = Visibility.Collapsed
        Drilling(65) = Visibility.Collapsed
        Drilling(66) = Visibility.Collapsed
        Drilling(67) = Visibility.Collapsed
        Drilling(68) = Visibility.Collapsed
        Drilling(69) = Visibility.Collapsed
        Drilling(70) = Visibility.Collapsed
        Drilling(71) = Visibility.Collapsed
        Drilling(102) = Visibility.Collapsed
        Drilling(103) = Visibility.Collapsed

        '   Sawing
        Sawing(0) = Visibility.Visible
        Sawing(1) = Visibility.Collapsed
        ' Sawing is the only operation array that shows every index from 2 to 6. Milling,
        ' Pocketing and Waterjetting show 4 and 6 but collapse 5, and Milling and Waterjetting
        ' also collapse 3.
        Sawing(2) = Visibility.Visible
        Sawing(3) = Visibility.Visible
        Sawing(4) = Visibility.Visible
        Sawing(5) = Visibility.Visible
        Sawing(6) = Visibility.Visible
        Sawing(7) = Visibility.Collapsed
        Sawing(8) = Visibility.Visible
        Sawing(9) = Visibility.Collapsed
        Sawing(10) = Visibility.Visible
        Sawing(11) = Visibility.Visible
        Sawing(12) = Visibility.Visible
        Sawing(13) = Visibility.Visible
        Sawing(14) = Visibility.Visible
        Sawing(15) = Visibility.Visible
        Sawing(16) = Visibility.Visible
        Sawing(17) = Visibility.Visible
        Sawing(18) = Visibility.Collapsed
        Sawing(19) = Visibility.Visible
        Sawing(20) = Visibility.Collapsed
        Sawing(21) = Visibility.Collapsed
        Sawing(22) = Visibility.Collapsed
        Sawing(23) = Visibility.Visible
        Sawing(24) = Visibility.Collapsed
        Sawing(25) = Visibility.Collapsed
        Sawing(26) = Visibility.Collapsed
        Sawing(27) = Visibility.Collapsed
        Sawing(28) = Visibility.Collapsed
        Sawing(29) = Visibility.Collapsed
        Sawing(30) = Visibility.Collapsed
        Sawing(31) = Visibility.Collapsed
        Sawing(32) = Visibility.Collapsed
        Sawing(33) = Visibility.Collapsed
        Sawing(34) = Visibility.Collapsed
        Sawing(35) = Visibility.Collapsed
        Sawing(36) = Visibility.Collapsed
        ' Index 37 is Visible only for Milling, Sawing and Waterjetting, and index 38 for those
        ' three plus Chiseling. In Sawing these two are the only Visible entries between 24 and
        ' 42.
        Sawing(37) = Visibility.Visible
        Sawing(38) = Visibility.Visible
        Sawing(39) = Visibility.Collapsed
        Sawing(40) = Visibility.Collapsed
        Sawing(41) = Visibility.Collapsed
        Sawing(42) = Visibility.Collapsed
        Sawing(43) = Visibility.Visible
        Sawing(44) = Visibility.Visible
        Sawing(45) = Visibility.Visible
        Sawing(46) = Visibility.Visible
        Sawing(47) = Visibility.Collapsed
        Sawing(48) = Visibility.Collapsed
        Sawing(49) = Visibility.Collapsed
        Sawing(50) = Visibility.Collapsed
        Sawing(51) = Visibility.Collapsed
        Sawing(52) = Visibility.Collapsed
        Sawing(53) = Visibility.Collapsed
        Sawing(54) = Visibility.Collapsed
        ' Indices 55 to 58 are Visible only for Sawing.
        Sawing(55) = Visibility.Visible
        Sawing(56) = Visibility.Visible
        Sawing(57) = Visibility.Visible
        Sawing(58) = Visibility.Visible
        Sawing(59) = Visibility.Collapsed
        Sawing(60) = Visibility.Collapsed
        Sawing(61) = Visibility.Collapsed
        Sawing(62) = Visibility.Collapsed
        Sawing(63) = Visibility.Collapsed
        Sawing(64) = Visibility.Collapsed
        Sawing(65) = Visibility.Collapsed
        Sawing(66) = Visibility.Collapsed
        Sawing(67) = Visibility.Collapsed
        Sawing(68) = Visibility.Collapsed
        Sawing(69) = Visibility.Collapsed
        Sawing(70) = Visibility.Collapsed
        Sawing(71) = Visibility.Collapsed
        Sawing(102) = Visibility.Collapsed
        Sawing(103) = Visibility.Collapsed

        '   Pocketing
        Pocketing(0) = Visibility.Visible
        Pocketing(1) = Visibility.Collapsed
        Pocketing(2) = Visibility.Collapsed
        Pocketing(3) = Visibility.Collapsed
        ' Below 10 Pocketing shows only 0, 4 and 6. It matches Milling from 3 to 7 but collapses
        ' 1, 2 and 8, which Milling shows.
        Pocketing(4) = Visibility.Visible
        Pocketing(5) = Visibility.Collapsed
        Pocketing(6) = Visibility.Visible
        Pocketing(7) = Visibility.Collapsed
        Pocketing(8) = Visibility.Collapsed
        Pocketing(9) = Visibility.Collapsed
        Pocketing(10) = Visibility.Visible
        Pocketing(11) = Visibility.Visible
        Pocketing(12) = Visibility.Visible
        Pocketing(13) = Visibility.Visible
        Pocketing(14) = Visibility.Visible
        Pocketing(15) = Visibility.Visible
        Pocketing(16) = Visibility.Visible
        Pocketing(17) = Visibility.Visible
        Pocketing(18) = Visibility.Collapsed
        Pocketing(19) = Visibility.Visible
        Pocketing(20) = Visibility.Collapsed
        Pocketing(21) = Visibility.Collapsed
        Pocketing(22) = Visibility.Collapsed
        Pocketing(23) = Visibility.Visible
        Pocketing(24) = Visibility.Collapsed
        Pocketing(25) = Visibility.Collapsed
        Pocketing(26) = Visibility.Collapsed
        Pocketing(27) = Visibility.Collapsed
        Pocketing(28) = Visibility.Collapsed
        ' Pocketing shows 29, 31 and 33 and collapses 30 and 32 between them. No other operation
        ' array alternates in 25 to 36, because Milling and Waterjetting show the whole range and
        ' the rest collapse all of it.
        Pocketing(29) = Visibility.Visible
        Pocketing(30) = Visibility.Collapsed
        Pocketing(31) = Visibility.Visible
        Pocketing(32) = Visibility.Collapsed
        Pocketing(33) = Visibility.Visible
        Pocketing(34) = Visibility.Collapsed
        Pocketing(35) = Visibility.Collapsed
        Pocketing(36) = Visibility.Collapsed
        Pocketing(37) = Visibility.Collapsed
        Pocketing(38) = Visibility.Collapsed
        Pocketing(39) = Visibility.Collapsed
        Pocketing(40) = Visibility.Collapsed
        ' Index 41 is Visible only here and in Sawroughing and Sawfinishing. Index 42 is Visible
        ' only in those last two.
        Pocketing(41) = Visibility.Visible
        Pocketing(42) = Visibility.Collapsed
        Pocketing(43) = Visibility.Visible
        Pocketing(44) = Visibility.Visible
        Pocketing(45) = Visibility.Visible
        Pocketing(46) = Visibility.Visible
        Pocketing(47) = Visibility.Collapsed
        Pocketing(48) = Visibility.Collapsed
        ' Index 49 is Visible for Pocketing, Sawfinishing, GenMachining and FiveAxMachining and
        ' Collapsed for the rest.
        Pocketing(49) = Visibility.Visible
        Pocketing(50) = Visibility.Collapsed
        Pocketing(51) = Visibility.Collapsed
        Pocketing(52) = Visibility.Collapsed
        Pocketing(53) = Visibility.Collapsed
        Pocketing(54) = Visibility.Collapsed
        Pocketing(55) = Visibility.Collapsed
        Pocketing(56) = Visibility.Collapsed
        Pocketing(57) = Visibility.Collapsed
        Pocketing(58) = Visibility.Collapsed
        Pocketing(59) = Visibility.Collapsed
        Pocketing(60) = Visibility.Collapsed
        Pocketing(61) = Visibility.Collapsed
        Pocketing(62) = Visibility.Collapsed
        Pocketing(63) = Visibility.Collapsed
        Pocketing(64) = Visibility.Collapsed
        Pocketing(65) = Visibility.Collapsed
        Pocketing(66) = Visibility.Collapsed
        Pocketing(67) = Visibility.Collapsed
        Pocketing(68) = Visibility.Collapsed
        Pocketing(69) = Visibility.Collapsed
        Pocketing(70) = Visibility.Collapsed
        Pocketing(71) = Visibility.Collapsed
        Pocketing(102) = Visibility.Collapsed
        Pocketing(103) = Visibility.Collapsed

        '   Mortising
        Mortising(0) = Visibility.Visible
        ' Below 72 Mortising shows only 0, 10 to 14, 19 and 43 to 46. All of these are also
        ' Visible in Drilling, GenMachining and FiveAxMachining, so any field Mortising shows is
        ' shown by those three as well.
        Mortising(1) = Visibility.Collapsed
        Mortising(2) = Visibility.Collapsed
        Mortising(3) = Visibility.Collapsed
        Mortising(4) = Visibility.Collapsed
        Mortising(5) = Visibility.Collapsed
        Mortising(6) = Visibility.Collapsed
        Mortising(7) = Visibility.Collapsed
        Mortising(8) = Visibility.Collapsed
        Mortising(9) = Visibility.Collapsed
        Mortising(10) = Visibility.Visible
        Mortising(11) = Visibility.Visible
        Mortising(12) = Visibility.Visible
        Mortising(13) = Visibility.Visible
        Mortising(14) = Visibility.Visible
        Mortising(15) = Visibility.Collapsed
        Mortising(16) = Visibility.Collapsed
        Mortising(17) = Visibility.Collapsed
        Mortising(18) = Visibility.Collapsed
        Mortising(19) = Visibility.Visible
        Mortising(20) = Visibility.Collapsed
        Mortising(21) = Visibility.Collapsed
        Mortising(22) = Visibility.Collapsed
        Mortising(23) = Visibility.Collapsed
        Mortising(24) = Visibility.Collapsed
        Mortising(25) = Visibility.Collapsed
        Mortising(26) = Visibility.Collapsed
        Mortising(27) = Visibility.Collapsed
        Mortising(28) = Visibility.Collapsed
        Mortising(29) = Visibility.Collapsed
        Mortising(30) = Visibility.Collapsed
        Mortising(31) = Visibility.Collapsed
        Mortising(32) = Visibility.Collapsed
        Mortising(33) = Visibility.Collapsed
        Mortising(34) = Visibility.Collapsed
        Mortising(35) = Visibility.Collapsed
        Mortising(36) = Visibility.Collapsed
        Mortising(37) = Visibility.Collapsed
        Mortising(38) = Visibility.Collapsed
        Mortising(39) = Visibility.Collapsed
        Mortising(40) = Visibility.Collapsed
        Mortising(41) = Visibility.Collapsed
        Mortising(42) = Visibility.Collapsed
        Mortising(43) = Visibility.Visible
        Mortising(44) = Visibility.Visible
        Mortising(45) = Visibility.Visible
        Mortising(46) = Visibility.Visible
        Mortising(47) = Visibility.Collapsed
        Mortising(48) = Visibility.Collapsed
        Mortising(49) = Visibility.Collapsed
        Mortising(50) = Visibility.Collapsed
        Mortising(51) = Visibility.Collapsed
        Mortising(52) = Visibility.Collapsed
        Mortising(53) = Visibility.Collapsed
        Mortising(54) = Visibility.Collapsed
        Mortising(55) = Visibility.Collapsed
        Mortising(56) = Visibility.Collapsed
        Mortising(57) = Visibility.Collapsed
        Mortising(58) = Visibility.Collapsed
        Mortising(59) = Visibility.Collapsed
        Mortising(60) = Visibility.Collapsed
        Mortising(61) = Visibility.Collapsed
        Mortising(62) = Visibility.Collapsed
        Mortising(63) = Visibility.Collapsed
        Mortising(64) = Visibility.Collapsed
        Mortising(65) = Visibility.Collapsed
        Mortising(66) = Visibility.Collapsed
        Mortising(67) = Visibility.Collapsed
        Mortising(68) = Visibility.Collapsed
        Mortising(69) = Visibility.Collapsed
        Mortising(70) = Visibility.Collapsed
        Mortising(71) = Visibility.Collapsed
        Mortising(102) = Visibility.Collapsed
        Mortising(103) = Visibility.Collapsed

        ' Sawroughing
        Sawroughing(0) = Visibility.Visible
        ' Below 10 Sawroughing shows 0, 3, 8 and 9. Sawing also shows 3 and 8 but collapses 9, and
        ' it shows 2, 4, 5 and 6, which Sawroughing collapses.
        Sawroughing(1) = Visibility.Collapsed
        Sawroughing(2) = Visibility.Collapsed
        Sawroughing(3) = Visibility.Visible
        Sawroughing(4) = Visibility.Collapsed
        Sawroughing(5) = Visibility.Collapsed
        Sawroughing(6) = Visibility.Collapsed
        Sawroughing(7) = Visibility.Collapsed
        Sawroughing(8) = Visibility.Visible
        Sawroughing(9) = Visibility.Visible
        Sawroughing(10) = Visibility.Visible
        Sawroughing(11) = Visibility.Visible
        Sawroughing(12) = Visibility.Visible
        Sawroughing(13) = Visibility.Visible
        Sawroughing(14) = Visibility.Visible
        Sawroughing(15) = Visibility.Collapsed
        Sawroughing(16) = Visibility.Collapsed
        Sawroughing(17) = Visibility.Collapsed
        Sawroughing(18) = Visibility.Collapsed
        Sawroughing(19) = Visibility.Visible
        Sawroughing(20) = Visibility.Collapsed
        Sawroughing(21) = Visibility.Collapsed
        Sawroughing(22) = Visibility.Collapsed
        Sawroughing(23) = Visibility.Visible
        Sawroughing(24) = Visibility.Collapsed
        Sawroughing(25) = Visibility.Collapsed
        Sawroughing(26) = Visibility.Collapsed
        Sawroughing(27) = Visibility.Collapsed
        Sawroughing(28) = Visibility.Collapsed
        Sawroughing(29) = Visibility.Collapsed
        Sawroughing(30) = Visibility.Collapsed
        Sawroughing(31) = Visibility.Collapsed
        Sawroughing(32) = Visibility.Collapsed
        Sawroughing(33) = Visibility.Collapsed
        Sawroughing(34) = Visibility.Collapsed
        Sawroughing(35) = Visibility.Collapsed
        Sawroughing(36) = Visibility.Collapsed
        Sawroughing(37) = Visibility.Collapsed
        Sawroughing(38) = Visibility.Collapsed
        Sawroughing(39) = Visibility.Collapsed
        Sawroughing(40) = Visibility.Collapsed
        Sawroughing(41) = Visibility.Visible
        Sawroughing(42) = Visibility.Visible
        Sawroughing(43) = Visibility.Visible
        Sawroughing(44) = Visibility.Visible
        Sawroughing(45) = Visibility.Visible
        Sawroughing(46) = Visibility.Visible
        Sawroughing(47) = Visibility.Collapsed
        Sawroughing(48) = Visibility.Collapsed
        ' Sawroughing and Sawfinishing differ only at 49, which is Collapsed here and Visible in
        ' Sawfinishing.
        Sawroughing(49) = Visibility.Collapsed
        Sawroughing(50) = Visibility.Collapsed
        Sawroughing(51) = Visibility.Collapsed
        Sawroughing(52) = Visibility.Collapsed
        Sawroughing(53) = Visibility.Collapsed
        Sawroughing(54) = Visibility.Collapsed
        Sawroughing(55) = Visibility.Collapsed
        Sawroughing(56) = Visibility.Collapsed
        Sawroughing(57) = Visibility.Collapsed
        Sawroughing(58) = Visibility.Collapsed
        Sawroughing(59) = Visibility.Collapsed
        Sawroughing(60) = Visibility.Collapsed
        Sawroughing(61) = Visibility.Collapsed
        Sawroughing(62) = Visibility.Collapsed
        Sawroughing(63) = Visibility.Collapsed
        Sawroughing(64) = Visibility.Collapsed
        Sawroughing(65) = Visibility.Collapsed
        Sawroughing(66) = Visibility.Collapsed
        Sawroughing(67) = Visibility.Collapsed
        Sawroughing(68) = Visibility.Collapsed
        Sawroughing(69) = Visibility.Collapsed
        Sawroughing(70) = Visibility.Collapsed
        Sawroughing(71) = Visibility.Collapsed
        Sawroughing(102) = Visibility.Collapsed
        Sawroughing(103) = Visibility.Collapsed

        ' Sawfinishing
        Sawfinishing(0) = Visibility.Visible
        Sawfinishing(1) = Visibility.Collapsed
        Sawfinishing(2) = Visibility.Collapsed
        Sawfinishing(3) = Visibility.Visible
        Sawfinishing(4) = Visibility.Collapsed
        Sawfinishing(5) = Visibility.Collapsed
        Sawfinishing(6) = Visibility.Collapsed
        Sawfinishing(7) = Visibility.Collapsed
        Sawfinishing(8) = Visibility.Visible
        Sawfinishing(9) = Visibility.Visible
        Sawfinishing(10) = Visibility.Visible
        Sawfinishing(11) = Visibility.Visible
        Sawfinishing(12) = Visibility.Visible
        Sawfinishing(13) = Visibility.Visible
        Sawfinishing(14) = Visibility.Visible
        Sawfinishing(15) = Visibility.Collapsed
        Sawfinishing(16) = Visibility.Collapsed
        Sawfinishing(17) = Visibility.Collapsed
        Sawfinishing(18) = Visibility.Collapsed
        Sawfinishing(19) = Visibility.Visible
        Sawfinishing(20) = Visibility.Collapsed
        Sawfinishing(21) = Visibility.Collapsed
        Sawfinishing(22) = Visibility.Collapsed
        Sawfinishing(23) = Visibility.Visible
        Sawfinishing(24) = Visibility.Collapsed
        Sawfinishing(25) = Visibility.Collapsed
        Sawfinishing(26) = Visibility.Collapsed
        Sawfinishing(27) = Visibility.Collapsed
        Sawfinishing(28) = Visibility.Collapsed
        Sawfinishing(29) = Visibility.Collapsed
        Sawfinishing(30) = Visibility.Collapsed
        Sawfinishing(31) = Visibility.Collapsed
        Sawfinishing(32) = Visibility.Collapsed
        Sawfinishing(33) = Visibility.Collapsed
        Sawfinishing(34) = Visibility.Collapsed
        Sawfinishing(35) = Visibility.Collapsed
        Sawfinishing(36) = Visibility.Collapsed
        Sawfinishing(37) = Visibility.Collapsed
        Sawfinishing(38) = Visibility.Collapsed
        Sawfinishing(39) = Visibility.Collapsed
        Sawfinishing(40) = Visibility.Collapsed
        Sawfinishing(41) = Visibility.Visible
        Sawfinishing(42) = Visibility.Visible
        Sawfinishing(43) = Visibility.Visible
        Sawfinishing(44) = Visibility.Visible
        Sawfinishing(45) = Visibility.Visible
        Sawfinishing(46) = Visibility.Visible
        Sawfinishing(47) = Visibility.Collapsed
        Sawfinishing(48) = Visibility.Collapsed
        Sawfinishing(49) = Visibility.Visible
        Sawfinishing(50) = Visibility.Collapsed
        Sawfinishing(51) = Visibility.Collapsed
        Sawfinishing(52) = Visibility.Collapsed
        Sawfinishing(53) = Visibility.Collapsed
        Sawfinishing(54) = Visibility.Collapsed
        Sawfinishing(55) = Visibility.Collapsed
        Sawfinishing(56) = Visibility.Collapsed
        Sawfinishing(57) = Visibility.Collapsed
        Sawfinishing(58) = Visibility.Collapsed
        Sawfinishing(59) = Visibility.Collapsed
        Sawfinishing(60) = Visibility.Collapsed
        Sawfinishing(61) = Visibility.Collapsed
        Sawfinishing(62) = Visibility.Collapsed
        Sawfinishing(63) = Visibility.Collapsed
        Sawfinishing(64) = Visibility.Collapsed
        Sawfinishing(65) = Visibility.Collapsed
        Sawfinishing(66) = Visibility.Collapsed
        Sawfinishing(67) = Visibility.Collapsed
        Sawfinishing(68) = Visibility.Collapsed
        Sawfinishing(69) = Visibility.Collapsed
        Sawfinishing(70) = Visibility.Collapsed
        Sawfinishing(71) = Visibility.Collapsed
        Sawfinishing(102) = Visibility.Collapsed
        Sawfinishing(103) = Visibility.Collapsed

        ' GenMachining
        GenMachining(0) = Visibility.Visible
        ' GenMachining and FiveAxMachining hold identical values at every assigned index.
        GenMachining(1) = Visibility.Collapsed
        ' Below 72 GenMachining shows 0, 10 to 16, 19, 43 to 46 and 49, fourteen entries. Compared
        ' with Mortising it adds only 15, 16 and 49.
        GenMachining(2) = Visibility.Collapsed
        GenMachining(3) = Visibility.Collapsed
        GenMachining(4) = Visibility.Collapsed
        GenMachining(5) = Visibility.Collapsed
        GenMachining(6) = Visibility.Collapsed
        GenMachining(7) = Visibility.Collapsed
        GenMachining(8) = Visibility.Collapsed
        GenMachining(9) = Visibility.Collapsed
        GenMachining(10) = Visibility.Visible
        GenMachining(11) = Visibility.Visible
        GenMachining(12) = Visibility.Visible
        GenMachining(13) = Visibility.Visible
        GenMachining(14) = Visibility.Visible
        GenMachining(15) = Visibility.Visible
        GenMachining(16) = Visibility.Visible
        ' GenMachining collapses 17 and 18 after showing 15 and 16, so in this array 16 is the
        ' last Visible entry before 19.
        GenMachining(17) = Visibility.Collapsed
        GenMachining(18) = Visibility.Collapsed
        GenMachining(19) = Visibility.Visible
        GenMachining(20) = Visibility.Collapsed
        GenMachining(21) = Visibility.Collapsed
        GenMachining(22) = Visibility.Collapsed
        GenMachining(23) = Visibility.Collapsed
        GenMachining(24) = Visibility.Collapsed
        GenMachining(25) = Visibility.Collapsed
        GenMachining(26) = Visibility.Collapsed
        GenMachining(27) = Visibility.Collapsed
        GenMachining(28) = Visibility.Collapsed
        GenMachining(29) = Visibility.Collapsed
        GenMachining(30) = Visibility.Collapsed
        GenMachining(31) = Visibility.Collapsed
        GenMachining(32) = Visibility.Collapsed
        GenMachining(33) = Visibility.Collapsed
        GenMachining(34) = Visibility.Collapsed
        GenMachining(35) = Visibility.Collapsed
        GenMachining(36) = Visibility.Collapsed
        GenMachining(37) = Visibility.Collapsed
        GenMachining(38) = Visibility.Collapsed
        GenMachining(39) = Visibility.Collapsed
        GenMachining(40) = Visibility.Collapsed
        GenMachining(41) = Visibility.Collapsed
        GenMachining(42) = Visibility.Collapsed
        GenMachining(43) = Visibility.Visible
        GenMachining(44) = Visibility.Visible
        GenMachining(45) = Visibility.Visible
        GenMachining(46) = Visibility.Visible
        GenMachining(47) = Visibility.Collapsed
        GenMachining(48) = Visibility.Collapsed
        GenMachining(49) = Visibility.Visible
        GenMachining(50) = Visibility.Collapsed
        GenMachining(51) = Visibility.Collapsed
        GenMachining(52) = Visibility.Collapsed
        GenMachining(53) = Visibility.Collapsed
        GenMachining(54) = Visibility.Collapsed
        GenMachining(55) = Visibility.Collapsed
        GenMachining(56) = Visibility.Collapsed
        GenMachining(57) = Visibility.Collapsed
        GenMachining(58) = Visibility.Collapsed
        GenMachining(59) = Visibility.Collapsed
        GenMachining(60) = Visibility.Collapsed
        GenMachining(61) = Visibility.Collapsed
        GenMachining(62) = Visibility.Collapsed
        GenMachining(63) = Visibility.Collapsed
        GenMachining(64) = Visibility.Collapsed
        GenMachining(65) = Visibility.Collapsed
        GenMachining(66) = Visibility.Collapsed
        GenMachining(67) = Visibility.Collapsed
        GenMachining(68) = Visibility.Collapsed
        GenMachining(69) = Visibility.Collapsed
        GenMachining(70) = Visibility.Collapsed
        GenMachining(71) = Visibility.Collapsed
        GenMachining(102) = Visibility.Collapsed
        GenMachining(103) = Visibility.Collapsed

        ' Chiseling
        Chiseling(0) = Visibility.Visible
        Chiseling(1) = Visibility.Collapsed
        ' Below 10 Chiseling shows only 0 and 2. It is the one operation array that shows 2 while
        ' collapsing 1, 3 and 4.
        Chiseling(2) = Visibility.Visible
        Chiseling(3) = Visibility.Collapsed
        Chiseling(4) = Visibility.Collapsed
        Chiseling(5) = Visibility.Collapsed
        Chiseling(6) = Visibility.Collapsed
        Chiseling(7) = Visibility.Collapsed
        Chiseling(8) = Visibility.Collapsed
        Chiseling(9) = Visibility.Collapsed
        ' Chiseling is the only operation type that collapses 10 and 12. Index 11 stays Visible.
        Chiseling(10) = Visibility.Collapsed
        Chiseling(11) = Visibility.Visible
        Chiseling(12) = Visibility.Collapsed
        Chiseling(13) = Visibility.Visible
        Chiseling(14) = Visibility.Visible
        Chiseling(15) = Visibility.Visible
        Chiseling(16) = Visibility.Visible
        Chiseling(17) = Visibility.Collapsed
        Chiseling(18) = Visibility.Collapsed
        Chiseling(19) = Visibility.Visible
        Chiseling(20) = Visibility.Collapsed
        Chiseling(21) = Visibility.Collapsed
        Chiseling(22) = Visibility.Collapsed
        Chiseling(23) = Visibility.Visible
        Chiseling(24) = Visibility.Visible
        Chiseling(25) = Visibility.Collapsed
        Chiseling(26) = Visibility.Collapsed
        Chiseling(27) = Visibility.Collapsed
        Chiseling(28) = Visibility.Collapsed
        Chiseling(29) = Visibility.Collapsed
        Chiseling(30) = Visibility.Collapsed
        Chiseling(31) = Visibility.Collapsed
        Chiseling(32) = Visibility.Collapsed
        Chiseling(33) = Visibility.Collapsed
        Chiseling(34) = Visibility.Collapsed
        Chiseling(35) = Visibility.Collapsed
        Chiseling(36) = Visibility.Collapsed
        Chiseling(37) = Visibility.Collapsed
        ' Index 38 is Chiseling's only Visible entry between 25 and 42.
        Chiseling(38) = Visibility.Visible
        Chiseling(39) = Visibility.Collapsed
        Chiseling(40) = Visibility.Collapsed
        Chiseling(41) = Visibility.Collapsed
        Chiseling(42) = Visibility.Collapsed
        Chiseling(43) = Visibility.Visible
        Chiseling(44) = Visibility.Visible
        Chiseling(45) = Visibility.Visible
        Chiseling(46) = Visibility.Visible
        Chiseling(47) = Visibility.Collapsed
        Chiseling(48) = Visibility.Collapsed
        Chiseling(49) = Visibility.Collapsed
        Chiseling(50) = Visibility.Collapsed
        Chiseling(51) = Visibility.Collapsed
        Chiseling(52) = Visibility.Collapsed
        Chiseling(53) = Visibility.Collapsed
        Chiseling(54) = Visibility.Collapsed
        Chiseling(55) = Visibility.Collapsed
        Chiseling(56) = Visibility.Collapsed
        Chiseling(57) = Visibility.Collapsed
        Chiseling(58) = Visibility.Collapsed
        Chiseling(59) = Visibility.Collapsed
        Chiseling(60) = Visibility.Collapsed
        Chiseling(61) = Visibility.Collapsed
        Chiseling(62) = Visibility.Collapsed
        Chiseling(63) = Visibility.Collapsed
        Chiseling(64) = Visibility.Collapsed
        Chiseling(65) = Visibility.Collapsed
        Chiseling(66) = Visibility.Collapsed
        Chiseling(67) = Visibility.Collapsed
        Chiseling(68) = Visibility.Collapsed
        Chiseling(69) = Visibility.Collapsed
        Chiseling(70) = Visibility.Collapsed
        Chiseling(71) = Visibility.Collapsed
        Chiseling(102) = Visibility.Collapsed
        Chiseling(103) = Visibility.Collapsed

        '   Waterjetting
        Waterjetting(0) = Visibility.Visible
        Waterjetting(1) = Visibility.Visible
        Waterjetting(2) = Visibility.Visible
        Waterjetting(3) = Visibility.Collapsed
        Waterjetting(4) = Visibility.Visible
        Waterjetting(5) = Visibility.Collapsed
        Waterjetting(6) = Visibility.Visible
        Waterjetting(7) = Visibility.Collapsed
        Waterjetting(8) = Visibility.Visible
        Waterjetting(9) = Visibility.Collapsed
        Waterjetting(10) = Visibility.Visible
        Waterjetting(11) = Visibility.Visible
        Waterjetting(12) = Visibility.Visible
        Waterjetting(13) = Visibility.Visible
        Waterjetting(14) = Visibility.Visible
        Waterjetting(15) = Visibility.Visible
        Waterjetting(16) = Visibility.Visible
        Waterjetting(17) = Visibility.Visible
        Waterjetting(18) = Visibility.Collapsed
        Waterjetting(19) = Visibility.Visible
        Waterjetting(20) = Visibility.Collapsed
        Waterjetting(21) = Visibility.Collapsed
        Waterjetting(22) = Visibility.Collapsed
        Waterjetting(23) = Visibility.Visible
        Waterjetting(24) = Visibility.Collapsed
        Waterjetting(25) = Visibility.Visible
        Waterjetting(26) = Visibility.Visible
        Waterjetting(27) = Visibility.Visible
        Waterjetting(28) = Visibility.Visible
        Waterjetting(29) = Visibility.Visible
        Waterjetting(30) = Visibility.Visible
        Waterjetting(31) = Visibility.Visible
        Waterjetting(32) = Visibility.Visible
        Waterjetting(33) = Visibility.Visible
        Waterjetting(34) = Visibility.Visible
        Waterjetting(35) = Visibility.Visible
        Waterjetting(36) = Visibility.Visible
        Waterjetting(37) = Visibility.Visible
        Waterjetting(38) = Visibility.Visible
        Waterjetting(39) = Visibility.Collapsed
        Waterjetting(40) = Visibility.Collapsed
        Waterjetting(41) = Visibility.Collapsed
        Waterjetting(42) = Visibility.Collapsed
        Waterjetting(43) = Visibility.Visible
        Waterjetting(44) = Visibility.Visible
        Waterjetting(45) = Visibility.Visible
        Waterjetting(46) = Visibility.Visible
        Waterjetting(47) = Visibility.Visible
        Waterjetting(48) = Visibility.Collapsed
        Waterjetting(49) = Visibility.Collapsed
        Waterjetting(50) = Visibility.Collapsed
        Waterjetting(51) = Visibility.Collapsed
        Waterjetting(52) = Visibility.Collapsed
        Waterjetting(53) = Visibility.Collapsed
        Waterjetting(54) = Visibility.Collapsed
        Waterjetting(55) = Visibility.Collapsed
        Waterjetting(56) = Visibility.Collapsed
        Waterjetting(57) = Visibility.Collapsed
        Waterjetting(58) = Visibility.Collapsed
        ' Indices 59 to 71 are Visible only for Waterjetting.
        Waterjetting(59) = Visibility.Visible
        Waterjetting(60) = Visibility.Visible
        Waterjetting(61) = Visibility.Visible
        Waterjetting(62) = Visibility.Visible
        Waterjetting(63) = Visibility.Visible
        Waterjetting(64) = Visibility.Visible
        Waterjetting(65) = Visibility.Visible
        Waterjetting(66) = Visibility.Visible
        Waterjetting(67) = Visibility.Visible
        Waterjetting(68) = Visibility.Visible
        Waterjetting(69) = Visibility.Visible
        Waterjetting(70) = Visibility.Visible
        Waterjetting(71) = Visibility.Visible
        Waterjetting(102) = Visibility.Collapsed
        Waterjetting(103) = Visibility.Collapsed

        ' Layout
        OperationDisposition(0) = Visibility.Collapsed
        ' Every value assigned to OperationDisposition is Collapsed, and no index above 15 is
        ' assigned. Entries 16 to 49 therefore keep the default Visible.
        OperationDisposition(1) = Visibility.Collapsed
        ' OperationDisposition has 50 entries, 0 To 49. Reading 50 or above throws
        ' IndexOutOfRangeException, while any index inside the range returns a value whether or
        ' not this block assigned it.
        OperationDisposition(2) = Visibility.Collapsed
        OperationDisposition(3) = Visibility.Collapsed
        OperationDisposition(4) = Visibility.Collapsed
        OperationDisposition(5) = Visibility.Collapsed
        OperationDisposition(6) = Visibility.Collapsed
        OperationDisposition(11) = Visibility.Collapsed
        OperationDisposition(8) = Visibility.Collapsed
        OperationDisposition(9) = Visibility.Collapsed
        OperationDisposition(10) = Visibility.Collapsed
        OperationDisposition(11) = Visibility.Collapsed
        OperationDisposition(12) = Visibility.Collapsed
        OperationDisposition(13) = Visibility.Collapsed
        OperationDisposition(14) = Visibility.Collapsed
        OperationDisposition(15) = Visibility.Collapsed

        '   FiveAxMachining
        FiveAxMachining(0) = Visibility.Visible
        ' This block follows the layout block, but its position has no effect because it writes
        ' only its own array. Its values match GenMachining at every assigned index.
        FiveAxMachining(1) = Visibility.Collapsed
        FiveAxMachining(2) = Visibility.Collapsed
        FiveAxMachining(3) = Visibility.Collapsed
        FiveAxMachining(4) = Visibility.Collapsed
        FiveAxMachining(5) = Visibility.Collapsed
        FiveAxMachining(6) = Visibility.Collapsed
        FiveAxMachining(7) = Visibility.Collapsed
        FiveAxMachining(8) = Visibility.Collapsed
        FiveAxMachining(9) = Visibility.Collapsed
        ' For example, FiveAxMachining(15) and GenMachining(15) both read Visible while
        ' Drilling(15) reads Collapsed. Switching between the two machining arrays never changes a
        ' field's visibility. Switching from either of them to Drilling hides 15, 16 and 49 and
        ' shows 20 to 24.
        FiveAxMachining(10) = Visibility.Visible
        FiveAxMachining(11) = Visibility.Visible
        FiveAxMachining(12) = Visibility.Visible
        FiveAxMachining(13) = Visibility.Visible
        FiveAxMachining(14) = Visibility.Visible
        FiveAxMachining(15) = Visibility.Visible
        FiveAxMachining(16) = Visibility.Visible
        FiveAxMachining(17) = Visibility.Collapsed
        FiveAxMachining(18) = Visibility.Collapsed
        FiveAxMachining(19) = Visibility.Visible
        FiveAxMachining(20) = Visibility.Collapsed
        FiveAxMachining(21) = Visibility.Collapsed
        FiveAxMachining(22) = Visibility.Collapsed
        FiveAxMachining(23) = Visibility.Collapsed
        FiveAxMachining(24) = Visibility.Collapsed
        FiveAxMachining(25) = Visibility.Collapsed
        FiveAxMachining(26) = Visibility.Collapsed
        FiveAxMachining(27) = Visibility.Collapsed
        FiveAxMachining(28) = Visibility.Collapsed
        FiveAxMachining(29) = Visibility.Collapsed
        FiveAxMachining(30) = Visibility.Collapsed
        FiveAxMachining(31) = Visibility.Collapsed
        FiveAxMachining(32) = Visibility.Collapsed
        FiveAxMachining(33) = Visibility.Collapsed
        FiveAxMachining(34) = Visibility.Collapsed
        FiveAxMachining(35) = Visibility.Collapsed
        FiveAxMachining(36) = Visibility.Collapsed
        FiveAxMachining(37) = Visibility.Collapsed
        FiveAxMachining(38) = Visibility.Collapsed
        FiveAxMachining(39) = Visibility.Collapsed
        FiveAxMachining(40) = Visibility.Collapsed
        FiveAxMachining(41) = Visibility.Collapsed
        FiveAxMachining(42) = Visibility.Collapsed
        FiveAxMachining(43) = Visibility.Visible
        FiveAxMachining(44) = Visibility.Visible
        FiveAxMachining(45) = Visibility.Visible
        FiveAxMachining(46) = Visibility.Visible
        FiveAxMachining(47) = Visibility.Collapsed
        FiveAxMachining(48) = Visibility.Collapsed
        FiveAxMachining(49) = Visibility.Visible
        FiveAxMachining(50) = Visibility.Collapsed
        FiveAxMachining(51) = Visibility.Collapsed
        FiveAxMachining(52) = Visibility.Collapsed
        FiveAxMachining(53) = Visibility.Collapsed
        FiveAxMachining(54) = Visibility.Collapsed
        FiveAxMachining(55) = Visibility.Collapsed
        FiveAxMachining(56) = Visibility.Collapsed
        FiveAxMachining(57) = Visibility.Collapsed
        FiveAxMachining(58) = Visibility.Collapsed
        FiveAxMachining(59) = Visibility.Collapsed
        FiveAxMachining(60) = Visibility.Collapsed
        FiveAxMachining(61) = Visibility.Collapsed
        FiveAxMachining(62) = Visibility.Collapsed
        FiveAxMachining(63) = Visibility.Collapsed
        FiveAxMachining(64) = Visibility.Collapsed
        FiveAxMachining(65) = Visibility.Collapsed
        FiveAxMachining(66) = Visibility.Collapsed
        FiveAxMachining(67) = Visibility.Collapsed
        FiveAxMachining(68) = Visibility.Collapsed
        FiveAxMachining(69) = Visibility.Collapsed
        FiveAxMachining(70) = Visibility.Collapsed
        FiveAxMachining(71) = Visibility.Collapsed
        ' These two writes end the constructor. It runs only once, so a value a caller later
        ' writes into any of these shared arrays replaces the table value for every reader, and
        ' nothing here restores it.
        FiveAxMachining(102) = Visibility.Collapsed
        FiveAxMachining(103) = Visibility.Collapsed

    End Sub

End Class
