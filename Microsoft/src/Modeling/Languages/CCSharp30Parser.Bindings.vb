' Builds, once per application domain, the productionBindings table after the shared parser
' factory and lexer for CCSharp30Parser are loaded. For each production number from 0 to 720, the
' table holds an array of the names bound at that production's symbol positions. Slot k of an
' entry holds the name for symbol k, or Nothing when that symbol is unbound, and entries 618 to
' 720 have no slots at all. All of this runs as shared initialization, so constructing any
' instance first waits for the whole table to be filled. Option Strict On rejects implicit
' narrowing and late binding in this file, and Option Explicit On requires every variable to be
' declared.
Option Strict On
Option Explicit On 
Imports System
Imports System.CodeDom
Imports System.Collections.Generic
Imports Microsoft.Modeling

Namespace Modeling.Languages
  Partial Public Class CCSharp30Parser 
    Inherits ParserBase
    
    ''' <summary>
    ''' Shared field initializers run in declaration order at the start of the shared constructor.
    ''' LoadParser therefore runs before LoadLexer, and both run before any assignment in Shared Sub
    ''' New, while productionBindings is still Nothing. An exception thrown here surfaces as a
    ''' TypeInitializationException on first use of the class, and the type stays unusable for the
    ''' rest of the application domain.
    ''' </summary>
    Private Shared ReadOnly __parserFactory As ParserFactory = LoadParser(GetType(CCSharp30Parser), Nothing)
    
    ''' <summary>
    ''' A single lexer instance is held in a Shared field, so every CCSharp30Parser in the
    ''' application domain uses the same object. It is loaded after the parser factory only because
    ''' it is declared second; swapping the two declarations swaps the load order.
    ''' </summary>
    Private Shared ReadOnly __lexer As ILexer = LoadLexer(GetType(CCSharp30Parser))
    
    ''' <summary>
    ''' This explicit shared constructor fills the table once, on first access to the type, after
    ''' the field initializers above have run. Because the constructor is explicit, the type is not
    ''' marked beforefieldinit, so initialization happens at first access and not earlier.
    ''' </summary>
    Shared Sub New()
      ' The 720 is an upper bound, so the outer array has 721 slots, indices 0 through 720. Every
      ' index is assigned below. A production added past 720 needs this bound raised, or its
      ' assignment throws IndexOutOfRangeException during type initialization.
      productionBindings = New String(720)() {}
      ' Each inner size is written as (count) - 1 because VB array declarations take an upper
      ' bound, not a length. For example, (1) - 1 = 0 gives one element and (3) - 1 = 2 gives
      ' three. With explicit bounds the initializer must list exactly that many elements or the
      ' line does not compile, so the count and the list must change together.
      productionBindings(0) = New String(((1)  - 1)) {"cu"}
      ' Entries 1 and 2 both bind unit at index 0 of a one-slot array. Equal contents under two
      ' production numbers are normal in this table, and neither entry may be dropped: an index
      ' that is never assigned would leave that outer slot Nothing instead of an array.
      productionBindings(1) = New String(((1)  - 1)) {"unit"}
      productionBindings(2) = New String(((1)  - 1)) {"unit"}
      ' Both slots are bound here, usings at 0 and decls at 1, with upper bound (2) - 1 = 1.
      ' Entries 607 to 609 bind the same two names one position further on, at 1 and 2.
      productionBindings(3) = New String(((2)  - 1)) {"usings", "decls"}
      ' The third symbol is left unbound, so this entry differs from the previous one only by its
      ' trailing Nothing slot.
      productionBindings(4) = New String(((3)  - 1)) {"usings", "decls", Nothing}
      ' Entries 5 and 6 repeat dir, and entries 7 and 8 repeat decl, each as a one-slot array with
      ' the name at index 0. Renaming one of a pair does not rename its twin.
      productionBindings(5) = New String(((1)  - 1)) {"dir"}
      productionBindings(6) = New String(((1)  - 1)) {"dir"}
      productionBindings(7) = New String(((1)  - 1)) {"decl"}
      productionBindings(8) = New String(((1)  - 1)) {"decl"}
      ' Nothing entries hold positions, they are not padding. Here name sits at index 1 and body
      ' at index 2, so removing a Nothing would shift every later name onto the wrong symbol.
      productionBindings(9) = New String(((4)  - 1)) {Nothing, "name", "body", Nothing}
      ' A one-symbol production with nothing bound still gets a one-element array holding Nothing.
      ' Only the entries at the end of the table have zero slots, so a length of 0 and a single
      ' Nothing slot are different cases.
      productionBindings(10) = New String(((1)  - 1)) {Nothing}
      ' Entries 10 through 16 are seven distinct one-element arrays, and the only slot of each is
      ' Nothing.
      productionBindings(11) = New String(((1)  - 1)) {Nothing}
      productionBindings(12) = New String(((1)  - 1)) {Nothing}
      productionBindings(13) = New String(((1)  - 1)) {Nothing}
      ' All three symbols are bound here, unlike most three-symbol entries, which leave at least
      ' one slot as Nothing.
      productionBindings(14) = New String(((1)  - 1)) {Nothing}
      productionBindings(15) = New String(((1)  - 1)) {Nothing}
      productionBindings(16) = New String(((1)  - 1)) {Nothing}
      ' Five slots, upper bound (5) - 1 = 4: tgt at index 1 and attrs at 2, with indices 0, 3 and
      ' 4 unbound. Entry 303 has exactly the same contents.
      productionBindings(17) = New String(((5)  - 1)) {Nothing, "tgt", "attrs", Nothing, Nothing}
      ' tgt sits at index 0 here but at index 1 in entry 17, so a name's position cannot be
      ' carried over from one entry to another.
      productionBindings(18) = New String(((2)  - 1)) {"tgt", Nothing}
      productionBindings(19) = New String(((1)  - 1)) {"item"}
      ' The list shape already appears here, after the lone item of entry 19: list at 0, index 1
      ' unbound, item at 2.
      productionBindings(20) = New String(((3)  - 1)) {"list", Nothing, "item"}
      ' Two slots, both bound: atype at 0 and args at 1. Entries 74 and 75 also start with atype
      ' at 0 but pair it with rspec.
      productionBindings(21) = New String(((2)  - 1)) {"atype", "args"}
      productionBindings(22) = New String(((1)  - 1)) {"t"}
      ' Entries 23 to 25 bind pargs, nargs or both. In the three-slot entries the one name sits at
      ' index 1. In the five-slot entry 24, pargs stays at 1, nargs moves to 3, and indices 0, 2
      ' and 4 are unbound.
      productionBindings(23) = New String(((3)  - 1)) {Nothing, "pargs", Nothing}
      productionBindings(24) = New String(((5)  - 1)) {Nothing, "pargs", Nothing, "nargs", Nothing}
      productionBindings(25) = New String(((3)  - 1)) {Nothing, "nargs", Nothing}
      ' This entry and the next form the list shape that recurs through the table. The first binds
      ' a lone item; the second binds the accumulated list first, an unbound middle symbol, then
      ' the next item at index 2.
      productionBindings(26) = New String(((1)  - 1)) {"item"}
      productionBindings(27) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(28) = New String(((1)  - 1)) {"item"}
      productionBindings(29) = New String(((3)  - 1)) {"list", Nothing, "item"}
      ' The shape id, Nothing, expr, with id at 0 and expr at 2, recurs at entries 294, 344 and
      ' 361. Entries 245, 345 and 552 keep id at 0 but bind init at 2.
      productionBindings(30) = New String(((3)  - 1)) {"id", Nothing, "expr"}
      productionBindings(31) = New String(((1)  - 1)) {Nothing}
      ' Entries 32 to 34 each bind expr at index 0 of a one-slot array. Entries 35 to 37 that
      ' follow keep one slot but leave it unbound.
      productionBindings(32) = New String(((1)  - 1)) {"expr"}
      productionBindings(33) = New String(((1)  - 1)) {"expr"}
      productionBindings(34) = New String(((1)  - 1)) {"expr"}
      productionBindings(35) = New String(((1)  - 1)) {Nothing}
      productionBindings(36) = New String(((1)  - 1)) {Nothing}
      productionBindings(37) = New String(((1)  - 1)) {Nothing}
      ' The operator symbol is bound as o here. The later binary entries of the form l, Nothing, r
      ' leave the operator unbound, so code that needs the operator cannot rely on an o binding
      ' being present there.
      productionBindings(38) = New String(((3)  - 1)) {"l", "o", "r"}
      productionBindings(39) = New String(((1)  - 1)) {"expr"}
      ' Entries 40 to 45 have two slots, with index 0 unbound and the name at index 1: expr for 40
      ' to 43, then ptr and then variable.
      productionBindings(40) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(41) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(42) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(43) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(44) = New String(((2)  - 1)) {Nothing, "ptr"}
      productionBindings(45) = New String(((2)  - 1)) {Nothing, "variable"}
      ' Entries 46 to 58 are thirteen one-slot unbound entries in a row. The three-slot entry 59
      ' breaks the run.
      productionBindings(46) = New String(((1)  - 1)) {Nothing}
      productionBindings(47) = New String(((1)  - 1)) {Nothing}
      productionBindings(48) = New String(((1)  - 1)) {Nothing}
      productionBindings(49) = New String(((1)  - 1)) {Nothing}
      productionBindings(50) = New String(((1)  - 1)) {Nothing}
      productionBindings(51) = New String(((1)  - 1)) {Nothing}
      productionBindings(52) = New String(((1)  - 1)) {Nothing}
      productionBindings(53) = New String(((1)  - 1)) {Nothing}
      productionBindings(54) = New String(((1)  - 1)) {Nothing}
      productionBindings(55) = New String(((1)  - 1)) {Nothing}
      productionBindings(56) = New String(((1)  - 1)) {Nothing}
      productionBindings(57) = New String(((1)  - 1)) {Nothing}
      productionBindings(58) = New String(((1)  - 1)) {Nothing}
      ' Three symbols and none bound. The array still needs three slots so that its length matches
      ' the production's symbol count.
      productionBindings(59) = New String(((3)  - 1)) {Nothing, Nothing, Nothing}
      productionBindings(60) = New String(((1)  - 1)) {Nothing}
      productionBindings(61) = New String(((1)  - 1)) {Nothing}
      ' Entries 62 and 63 repeat the two-slot form with expr at 1. Entry 64 widens to four slots,
      ' upper bound (4) - 1 = 3, with t at 1 and expr at 3.
      productionBindings(62) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(63) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(64) = New String(((4)  - 1)) {Nothing, "t", Nothing, "expr"}
      ' t alone at index 0, the same contents as entries 22, 80, 81 and 237.
      productionBindings(65) = New String(((1)  - 1)) {"t"}
      productionBindings(66) = New String(((1)  - 1)) {Nothing}
      productionBindings(67) = New String(((1)  - 1)) {Nothing}
      productionBindings(68) = New String(((1)  - 1)) {Nothing}
      productionBindings(69) = New String(((1)  - 1)) {Nothing}
      productionBindings(70) = New String(((1)  - 1)) {Nothing}
      productionBindings(71) = New String(((1)  - 1)) {Nothing}
      productionBindings(72) = New String(((1)  - 1)) {Nothing}
      productionBindings(73) = New String(((1)  - 1)) {Nothing}
      ' Entries 74 and 75 are equal: atype at 0 and rspec at 1.
      productionBindings(74) = New String(((2)  - 1)) {"atype", "rspec"}
      productionBindings(75) = New String(((2)  - 1)) {"atype", "rspec"}
      ' Entries 76 and 78 bind et at 0 and leave index 1 unbound. Entry 77 between them has two
      ' slots and binds neither, so its length still counts both symbols.
      productionBindings(76) = New String(((2)  - 1)) {"et", Nothing}
      productionBindings(77) = New String(((2)  - 1)) {Nothing, Nothing}
      productionBindings(78) = New String(((2)  - 1)) {"et", Nothing}
      ' rt at 0 and am at 2, with index 1 unbound. Entries 92 and 93 repeat these contents.
      productionBindings(79) = New String(((3)  - 1)) {"rt", Nothing, "am"}
      productionBindings(80) = New String(((1)  - 1)) {"t"}
      productionBindings(81) = New String(((1)  - 1)) {"t"}
      productionBindings(82) = New String(((1)  - 1)) {"a"}
      productionBindings(83) = New String(((1)  - 1)) {Nothing}
      productionBindings(84) = New String(((1)  - 1)) {Nothing}
      productionBindings(85) = New String(((1)  - 1)) {Nothing}
      productionBindings(86) = New String(((1)  - 1)) {Nothing}
      productionBindings(87) = New String(((1)  - 1)) {Nothing}
      productionBindings(88) = New String(((1)  - 1)) {Nothing}
      productionBindings(89) = New String(((1)  - 1)) {Nothing}
      productionBindings(90) = New String(((1)  - 1)) {Nothing}
      ' dseps sits at index 1 of three, between two unbound slots.
      productionBindings(91) = New String(((3)  - 1)) {Nothing, "dseps", Nothing}
      productionBindings(92) = New String(((3)  - 1)) {"rt", Nothing, "am"}
      productionBindings(93) = New String(((3)  - 1)) {"rt", Nothing, "am"}
      ' Entries 94 to 113 hold one unbound slot each, twenty in a row. Each assignment builds its
      ' own array, so none of the twenty shares an object with another index.
      productionBindings(94) = New String(((1)  - 1)) {Nothing}
      productionBindings(95) = New String(((1)  - 1)) {Nothing}
      productionBindings(96) = New String(((1)  - 1)) {Nothing}
      productionBindings(97) = New String(((1)  - 1)) {Nothing}
      productionBindings(98) = New String(((1)  - 1)) {Nothing}
      productionBindings(99) = New String(((1)  - 1)) {Nothing}
      productionBindings(100) = New String(((1)  - 1)) {Nothing}
      productionBindings(101) = New String(((1)  - 1)) {Nothing}
      productionBindings(102) = New String(((1)  - 1)) {Nothing}
      productionBindings(103) = New String(((1)  - 1)) {Nothing}
      productionBindings(104) = New String(((1)  - 1)) {Nothing}
      productionBindings(105) = New String(((1)  - 1)) {Nothing}
      productionBindings(106) = New String(((1)  - 1)) {Nothing}
      productionBindings(107) = New String(((1)  - 1)) {Nothing}
      productionBindings(108) = New String(((1)  - 1)) {Nothing}
      productionBindings(109) = New String(((1)  - 1)) {Nothing}
      productionBindings(110) = New String(((1)  - 1)) {Nothing}
      productionBindings(111) = New String(((1)  - 1)) {Nothing}
      productionBindings(112) = New String(((1)  - 1)) {Nothing}
      productionBindings(113) = New String(((1)  - 1)) {Nothing}
      ' Entries 114 and 115 are equal four-slot arrays: expr at 0 and typeArgs at 2, with indices
      ' 1 and 3 unbound.
      productionBindings(114) = New String(((4)  - 1)) {"expr", Nothing, "typeArgs", Nothing}
      productionBindings(115) = New String(((4)  - 1)) {"expr", Nothing, "typeArgs", Nothing}
      productionBindings(116) = New String(((1)  - 1)) {"id"}
      productionBindings(117) = New String(((1)  - 1)) {"item"}
      productionBindings(118) = New String(((3)  - 1)) {"list", Nothing, "item"}
      ' expr at 0 and id at 2. The next two entries keep id at 2 but bind t at 0.
      productionBindings(119) = New String(((3)  - 1)) {"expr", Nothing, "id"}
      productionBindings(120) = New String(((3)  - 1)) {"t", Nothing, "id"}
      productionBindings(121) = New String(((3)  - 1)) {"t", Nothing, "id"}
      productionBindings(122) = New String(((1)  - 1)) {Nothing}
      productionBindings(123) = New String(((1)  - 1)) {Nothing}
      ' Six slots, upper bound 5: prefix at 0, id at 2 and genParams at 4. genParams also sits at
      ' 4 in entry 126 but at 2 in the four-slot entry 127, so its index depends on how many
      ' symbols come before it.
      productionBindings(124) = New String(((6)  - 1)) {"prefix", Nothing, "id", Nothing, "genParams", Nothing}
      ' id is at index 2 of three here, and both slots before it are unbound.
      productionBindings(125) = New String(((3)  - 1)) {Nothing, Nothing, "id"}
      productionBindings(126) = New String(((6)  - 1)) {Nothing, Nothing, "id", Nothing, "genParams", Nothing}
      productionBindings(127) = New String(((4)  - 1)) {"id", Nothing, "genParams", Nothing}
      productionBindings(128) = New String(((1)  - 1)) {Nothing}
      productionBindings(129) = New String(((1)  - 1)) {Nothing}
      ' rank at 1 and init at 2, with index 0 unbound.
      productionBindings(130) = New String(((3)  - 1)) {Nothing, "rank", "init"}
      productionBindings(131) = New String(((1)  - 1)) {"expr"}
      ' Entries 132 and 133 both bind list at index 1. Entry 133 has one more unbound slot at the
      ' end, four instead of three.
      productionBindings(132) = New String(((3)  - 1)) {Nothing, "list", Nothing}
      productionBindings(133) = New String(((4)  - 1)) {Nothing, "list", Nothing, Nothing}
      ' Seven slots, upper bound (7) - 1 = 6: t at 1, list at 3, r at 5 and init at 6. The last
      ' two are adjacent, with no unbound slot between them.
      productionBindings(134) = New String(((7)  - 1)) {Nothing, "t", Nothing, "list", Nothing, "r", "init"}
      ' t at 1 and init at 2. The same name init sits at 6 in the entry before.
      productionBindings(135) = New String(((3)  - 1)) {Nothing, "t", "init"}
      productionBindings(136) = New String(((1)  - 1)) {"item"}
      productionBindings(137) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(138) = New String(((1)  - 1)) {"item"}
      productionBindings(139) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(140) = New String(((1)  - 1)) {Nothing}
      productionBindings(141) = New String(((1)  - 1)) {Nothing}
      ' decls is at index 2 both in this entry and in the next. Entry 143 adds a fifth, unbound
      ' slot at the end.
      productionBindings(142) = New String(((4)  - 1)) {Nothing, Nothing, "decls", Nothing}
      productionBindings(143) = New String(((5)  - 1)) {Nothing, Nothing, "decls", Nothing, Nothing}
      ' Entries 144 to 157 are fourteen one-slot unbound entries in a row.
      productionBindings(144) = New String(((1)  - 1)) {Nothing}
      productionBindings(145) = New String(((1)  - 1)) {Nothing}
      productionBindings(146) = New String(((1)  - 1)) {Nothing}
      productionBindings(147) = New String(((1)  - 1)) {Nothing}
      productionBindings(148) = New String(((1)  - 1)) {Nothing}
      productionBindings(149) = New String(((1)  - 1)) {Nothing}
      productionBindings(150) = New String(((1)  - 1)) {Nothing}
      productionBindings(151) = New String(((1)  - 1)) {Nothing}
      productionBindings(152) = New String(((1)  - 1)) {Nothing}
      productionBindings(153) = New String(((1)  - 1)) {Nothing}
      productionBindings(154) = New String(((1)  - 1)) {Nothing}
      productionBindings(155) = New String(((1)  - 1)) {Nothing}
      productionBindings(156) = New String(((1)  - 1)) {Nothing}
      productionBindings(157) = New String(((1)  - 1)) {Nothing}
      ' Entries 158 to 163 are six equal one-slot arrays binding lit at 0. Entries 612 and 613
      ' bind the same name in the same way.
      productionBindings(158) = New String(((1)  - 1)) {"lit"}
      productionBindings(159) = New String(((1)  - 1)) {"lit"}
      productionBindings(160) = New String(((1)  - 1)) {"lit"}
      productionBindings(161) = New String(((1)  - 1)) {"lit"}
      productionBindings(162) = New String(((1)  - 1)) {"lit"}
      productionBindings(163) = New String(((1)  - 1)) {"lit"}
      ' expr in the middle slot, index 1, with unbound slots on either side. Entries 262, 263 and
      ' 287 have the same contents.
      productionBindings(164) = New String(((3)  - 1)) {Nothing, "expr", Nothing}
      productionBindings(165) = New String(((1)  - 1)) {Nothing}
      productionBindings(166) = New String(((1)  - 1)) {Nothing}
      productionBindings(167) = New String(((1)  - 1)) {Nothing}
      productionBindings(168) = New String(((1)  - 1)) {Nothing}
      ' container at 0 and id at 2, with the middle slot unbound.
      productionBindings(169) = New String(((3)  - 1)) {"container", Nothing, "id"}
      ' ty at index 2 of four slots, with indices 0, 1 and 3 unbound.
      productionBindings(170) = New String(((4)  - 1)) {Nothing, Nothing, "ty", Nothing}
      ' expr at 0 and list at 2, in four slots.
      productionBindings(171) = New String(((4)  - 1)) {"expr", Nothing, "list", Nothing}
      productionBindings(172) = New String(((1)  - 1)) {Nothing}
      productionBindings(173) = New String(((1)  - 1)) {Nothing}
      ' sig at 1 and block at 2, both after an unbound index 0.
      productionBindings(174) = New String(((3)  - 1)) {Nothing, "sig", "block"}
      ' Entries 175 to 177 are equal: t at 2 of four. Entry 178 keeps four slots and binds none,
      ' and entries 179 and 180 put expr at the same index 2.
      productionBindings(175) = New String(((4)  - 1)) {Nothing, Nothing, "t", Nothing}
      productionBindings(176) = New String(((4)  - 1)) {Nothing, Nothing, "t", Nothing}
      productionBindings(177) = New String(((4)  - 1)) {Nothing, Nothing, "t", Nothing}
      productionBindings(178) = New String(((4)  - 1)) {Nothing, Nothing, Nothing, Nothing}
      productionBindings(179) = New String(((4)  - 1)) {Nothing, Nothing, "expr", Nothing}
      productionBindings(180) = New String(((4)  - 1)) {Nothing, Nothing, "expr", Nothing}
      ' id at 0 and gds at 1. The four-slot entries 182 and 183 move id to 2 and gds to 3, and
      ' they differ from each other only in the name at 0, t or utn.
      productionBindings(181) = New String(((2)  - 1)) {"id", "gds"}
      productionBindings(182) = New String(((4)  - 1)) {"t", Nothing, "id", "gds"}
      productionBindings(183) = New String(((4)  - 1)) {"utn", Nothing, "id", "gds"}
      ' ct at 1 of three here, then at 0 of two in entry 186.
      productionBindings(184) = New String(((3)  - 1)) {Nothing, "ct", Nothing}
      productionBindings(185) = New String(((1)  - 1)) {Nothing}
      productionBindings(186) = New String(((2)  - 1)) {"ct", Nothing}
      productionBindings(187) = New String(((3)  - 1)) {Nothing, "list", Nothing}
      ' stmts at 1 of three. Entries 234, 289 and 290 also bind stmts, but at 2 of four.
      productionBindings(188) = New String(((3)  - 1)) {Nothing, "stmts", Nothing}
      productionBindings(189) = New String(((1)  - 1)) {Nothing}
      productionBindings(190) = New String(((1)  - 1)) {Nothing}
      productionBindings(191) = New String(((1)  - 1)) {Nothing}
      ' Two slots, neither bound. Entries 77, 255, 256, 288, 519 and 576 have the same contents.
      productionBindings(192) = New String(((2)  - 1)) {Nothing, Nothing}
      ' id at 0 and stmt at 2.
      productionBindings(193) = New String(((3)  - 1)) {"id", Nothing, "stmt"}
      ' Entries 194 and 195 are equal: decl at 0 and index 1 unbound. Entries 210 to 212 have the
      ' same shape with expr in place of decl.
      productionBindings(194) = New String(((2)  - 1)) {"decl", Nothing}
      productionBindings(195) = New String(((2)  - 1)) {"decl", Nothing}
      productionBindings(196) = New String(((1)  - 1)) {Nothing}
      productionBindings(197) = New String(((1)  - 1)) {Nothing}
      productionBindings(198) = New String(((1)  - 1)) {Nothing}
      productionBindings(199) = New String(((1)  - 1)) {Nothing}
      productionBindings(200) = New String(((1)  - 1)) {Nothing}
      productionBindings(201) = New String(((1)  - 1)) {Nothing}
      productionBindings(202) = New String(((1)  - 1)) {Nothing}
      productionBindings(203) = New String(((1)  - 1)) {Nothing}
      productionBindings(204) = New String(((1)  - 1)) {Nothing}
      productionBindings(205) = New String(((1)  - 1)) {Nothing}
      productionBindings(206) = New String(((1)  - 1)) {Nothing}
      productionBindings(207) = New String(((1)  - 1)) {Nothing}
      ' b alone at index 0, as in entry 419.
      productionBindings(208) = New String(((1)  - 1)) {"b"}
      productionBindings(209) = New String(((1)  - 1)) {Nothing}
      productionBindings(210) = New String(((2)  - 1)) {"expr", Nothing}
      productionBindings(211) = New String(((2)  - 1)) {"expr", Nothing}
      productionBindings(212) = New String(((2)  - 1)) {"expr", Nothing}
      productionBindings(213) = New String(((1)  - 1)) {Nothing}
      productionBindings(214) = New String(((1)  - 1)) {Nothing}
      productionBindings(215) = New String(((1)  - 1)) {Nothing}
      productionBindings(216) = New String(((1)  - 1)) {Nothing}
      productionBindings(217) = New String(((1)  - 1)) {Nothing}
      productionBindings(218) = New String(((1)  - 1)) {Nothing}
      productionBindings(219) = New String(((1)  - 1)) {Nothing}
      productionBindings(220) = New String(((1)  - 1)) {Nothing}
      productionBindings(221) = New String(((1)  - 1)) {Nothing}
      productionBindings(222) = New String(((1)  - 1)) {Nothing}
      productionBindings(223) = New String(((1)  - 1)) {Nothing}
      productionBindings(224) = New String(((1)  - 1)) {Nothing}
      productionBindings(225) = New String(((1)  - 1)) {Nothing}
      ' Entries 226 to 228 bind block at 1, then a clause name. In 226 cclauses is at 2, and in
      ' 227 fclause is at 2. In the four-slot entry 228 both appear, cclauses at 2 and fclause at
      ' 3, so fclause is at 2 in one entry and at 3 in the next.
      productionBindings(226) = New String(((3)  - 1)) {Nothing, "block", "cclauses"}
      productionBindings(227) = New String(((3)  - 1)) {Nothing, "block", "fclause"}
      productionBindings(228) = New String(((4)  - 1)) {Nothing, "block", "cclauses", "fclause"}
      ' Entries 229 and 230 are equal: block at 1 of two. Entries 250 and 252 have the same
      ' contents.
      productionBindings(229) = New String(((2)  - 1)) {Nothing, "block"}
      productionBindings(230) = New String(((2)  - 1)) {Nothing, "block"}
      ' Five slots with expr at 2 and stmt at 4. Entries 265 and 282 have the same contents, and
      ' entry 232 keeps stmt at 4 but binds acq at 2.
      productionBindings(231) = New String(((5)  - 1)) {Nothing, Nothing, "expr", Nothing, "stmt"}
      productionBindings(232) = New String(((5)  - 1)) {Nothing, Nothing, "acq", Nothing, "stmt"}
      ' Eight slots, upper bound 7: uptr at 2 and id at 3 side by side, expr at 5 and emst at 7.
      ' No unbound slot lies between uptr and id.
      productionBindings(233) = New String(((8)  - 1)) {Nothing, Nothing, "uptr", "id", Nothing, "expr", Nothing, "emst"}
      productionBindings(234) = New String(((4)  - 1)) {Nothing, Nothing, "stmts", Nothing}
      ' The names match a later eight-symbol entry exactly. Each array literal creates a separate
      ' array, so editing one entry leaves the other unchanged.
      productionBindings(235) = New String(((8)  - 1)) {Nothing, Nothing, "varType", "varName", Nothing, "collExpr", Nothing, "body"}
      productionBindings(236) = New String(((1)  - 1)) {Nothing}
      productionBindings(237) = New String(((1)  - 1)) {"t"}
      productionBindings(238) = New String(((1)  - 1)) {Nothing}
      productionBindings(239) = New String(((1)  - 1)) {Nothing}
      productionBindings(240) = New String(((1)  - 1)) {Nothing}
      ' t at 0 and decls at 1. The next two entries form a list pair with decl and decls: decl
      ' alone, then decls at 0, index 1 unbound and decl at 2.
      productionBindings(241) = New String(((2)  - 1)) {"t", "decls"}
      productionBindings(242) = New String(((1)  - 1)) {"decl"}
      productionBindings(243) = New String(((3)  - 1)) {"decls", Nothing, "decl"}
      ' id alone at 0. The next entry keeps id at 0 and adds init at 2.
      productionBindings(244) = New String(((1)  - 1)) {"id"}
      productionBindings(245) = New String(((3)  - 1)) {"id", Nothing, "init"}
      productionBindings(246) = New String(((1)  - 1)) {Nothing}
      productionBindings(247) = New String(((1)  - 1)) {Nothing}
      ' sclauses alone at 0 here; the next entry keeps it at 0 and adds gclause at 1.
      productionBindings(248) = New String(((1)  - 1)) {"sclauses"}
      productionBindings(249) = New String(((2)  - 1)) {"sclauses", "gclause"}
      productionBindings(250) = New String(((2)  - 1)) {Nothing, "block"}
      ' Six slots: ctype at 2, id at 3 and block at 5. The entries on either side bind block at 1
      ' of two.
      productionBindings(251) = New String(((6)  - 1)) {Nothing, Nothing, "ctype", "id", Nothing, "block"}
      productionBindings(252) = New String(((2)  - 1)) {Nothing, "block"}
      productionBindings(253) = New String(((1)  - 1)) {Nothing}
      productionBindings(254) = New String(((1)  - 1)) {Nothing}
      productionBindings(255) = New String(((2)  - 1)) {Nothing, Nothing}
      productionBindings(256) = New String(((2)  - 1)) {Nothing, Nothing}
      ' id at 1 of three, with both ends unbound.
      productionBindings(257) = New String(((3)  - 1)) {Nothing, "id", Nothing}
      ' Entries 258 and 260 are equal, expr at 2 of four. Entries 259 and 261, after each of them,
      ' have three slots and bind nothing.
      productionBindings(258) = New String(((4)  - 1)) {Nothing, Nothing, "expr", Nothing}
      productionBindings(259) = New String(((3)  - 1)) {Nothing, Nothing, Nothing}
      productionBindings(260) = New String(((4)  - 1)) {Nothing, Nothing, "expr", Nothing}
      productionBindings(261) = New String(((3)  - 1)) {Nothing, Nothing, Nothing}
      productionBindings(262) = New String(((3)  - 1)) {Nothing, "expr", Nothing}
      productionBindings(263) = New String(((3)  - 1)) {Nothing, "expr", Nothing}
      productionBindings(264) = New String(((1)  - 1)) {Nothing}
      productionBindings(265) = New String(((5)  - 1)) {Nothing, Nothing, "expr", Nothing, "stmt"}
      ' Six slots with stmt at 1 before expr at 4. This is the reverse of entry 265 above it,
      ' where expr is at 2 and stmt at 4.
      productionBindings(266) = New String(((6)  - 1)) {Nothing, "stmt", Nothing, Nothing, "expr", Nothing}
      ' The upper bound is (9) - 1 = 8, so init, pred, iter and body land at indices 2, 4, 6 and
      ' 8, with the unbound symbols in between.
      productionBindings(267) = New String(((9)  - 1)) {Nothing, Nothing, "init", Nothing, "pred", Nothing, "iter", Nothing, "body"}
      ' Five slots with init at 2 and the other four unbound. In entry 267 init is also at 2,
      ' though that entry has nine slots.
      productionBindings(268) = New String(((5)  - 1)) {Nothing, Nothing, "init", Nothing, Nothing}
      ' varType at 2 and varName at 3 are adjacent, while collExpr at 5 and body at 7 each follow
      ' an unbound slot.
      productionBindings(269) = New String(((8)  - 1)) {Nothing, Nothing, "varType", "varName", Nothing, "collExpr", Nothing, "body"}
      productionBindings(270) = New String(((1)  - 1)) {Nothing}
      productionBindings(271) = New String(((1)  - 1)) {Nothing}
      productionBindings(272) = New String(((1)  - 1)) {Nothing}
      productionBindings(273) = New String(((1)  - 1)) {Nothing}
      productionBindings(274) = New String(((1)  - 1)) {"expr"}
      ' The list shape again, with the names exprs and expr: exprs at 0, index 1 unbound and expr
      ' at 2, after the lone expr of entry 274.
      productionBindings(275) = New String(((3)  - 1)) {"exprs", Nothing, "expr"}
      ' Entries 276 to 278 bind expr at 0 of one slot. Entries 279 to 281 keep one slot and leave
      ' it unbound.
      productionBindings(276) = New String(((1)  - 1)) {"expr"}
      productionBindings(277) = New String(((1)  - 1)) {"expr"}
      productionBindings(278) = New String(((1)  - 1)) {"expr"}
      productionBindings(279) = New String(((1)  - 1)) {Nothing}
      productionBindings(280) = New String(((1)  - 1)) {Nothing}
      productionBindings(281) = New String(((1)  - 1)) {Nothing}
      productionBindings(282) = New String(((5)  - 1)) {Nothing, Nothing, "expr", Nothing, "stmt"}
      ' Seven slots, upper bound 6: expr at 2, stmt1 at 4 and stmt2 at 6. Entry 282 before it has
      ' the same first five slots, so stmt1 here occupies the index that stmt holds there.
      productionBindings(283) = New String(((7)  - 1)) {Nothing, Nothing, "expr", Nothing, "stmt1", Nothing, "stmt2"}
      ' block at 4, where entry 282 has stmt; the other four slots match.
      productionBindings(284) = New String(((5)  - 1)) {Nothing, Nothing, "expr", Nothing, "block"}
      productionBindings(285) = New String(((3)  - 1)) {Nothing, "sections", Nothing}
      ' Both slots bound: labels at 0 and stmts at 1.
      productionBindings(286) = New String(((2)  - 1)) {"labels", "stmts"}
      productionBindings(287) = New String(((3)  - 1)) {Nothing, "expr", Nothing}
      productionBindings(288) = New String(((2)  - 1)) {Nothing, Nothing}
      productionBindings(289) = New String(((4)  - 1)) {Nothing, Nothing, "stmts", Nothing}
      productionBindings(290) = New String(((4)  - 1)) {Nothing, Nothing, "stmts", Nothing}
      ' t at 1 and decls at 2. Entries 292 and 293 that follow are the decl and decls list pair
      ' again.
      productionBindings(291) = New String(((3)  - 1)) {Nothing, "t", "decls"}
      productionBindings(292) = New String(((1)  - 1)) {"decl"}
      productionBindings(293) = New String(((3)  - 1)) {"decls", Nothing, "decl"}
      productionBindings(294) = New String(((3)  - 1)) {"id", Nothing, "expr"}
      ' Entries 295 to 297 bind fparams and pary: fparams alone, then fparams at 0 with pary at 2,
      ' then pary alone at 0.
      productionBindings(295) = New String(((1)  - 1)) {"fparams"}
      productionBindings(296) = New String(((3)  - 1)) {"fparams", Nothing, "pary"}
      productionBindings(297) = New String(((1)  - 1)) {"pary"}
      productionBindings(298) = New String(((1)  - 1)) {"item"}
      productionBindings(299) = New String(((3)  - 1)) {"list", Nothing, "item"}
      ' Four slots: attr at 0, atype at 2 and id at 3, with index 1 unbound.
      productionBindings(300) = New String(((4)  - 1)) {"attr", Nothing, "atype", "id"}
      productionBindings(301) = New String(((1)  - 1)) {"attrs"}
      productionBindings(302) = New String(((1)  - 1)) {Nothing}
      productionBindings(303) = New String(((5)  - 1)) {Nothing, "tgt", "attrs", Nothing, Nothing}
      productionBindings(304) = New String(((2)  - 1)) {"attrName", Nothing}
      productionBindings(305) = New String(((1)  - 1)) {Nothing}
      productionBindings(306) = New String(((1)  - 1)) {Nothing}
      productionBindings(307) = New String(((1)  - 1)) {Nothing}
      productionBindings(308) = New String(((1)  - 1)) {Nothing}
      productionBindings(309) = New String(((1)  - 1)) {Nothing}
      productionBindings(310) = New String(((1)  - 1)) {Nothing}
      productionBindings(311) = New String(((1)  - 1)) {Nothing}
      ' All four slots bound: attr, mod, ptype and id at 0 to 3. Entry 300 has the same length but
      ' leaves index 1 unbound where this one binds mod.
      productionBindings(312) = New String(((4)  - 1)) {"attr", "mod", "ptype", "id"}
      productionBindings(313) = New String(((1)  - 1)) {Nothing}
      ' mod alone at 0. Entry 427 binds mod at 0 together with type and id.
      productionBindings(314) = New String(((1)  - 1)) {"mod"}
      productionBindings(315) = New String(((1)  - 1)) {Nothing}
      productionBindings(316) = New String(((1)  - 1)) {Nothing}
      ' expr at 0 and args at 1, both bound.
      productionBindings(317) = New String(((2)  - 1)) {"expr", "args"}
      ' Six slots: type at 1, args at 3 and init at 5. The next entry binds type and init too, but
      ' at 1 and 2, and has no args slot.
      productionBindings(318) = New String(((6)  - 1)) {Nothing, "type", Nothing, "args", Nothing, "init"}
      productionBindings(319) = New String(((3)  - 1)) {Nothing, "type", "init"}
      productionBindings(320) = New String(((1)  - 1)) {"expr"}
      productionBindings(321) = New String(((2)  - 1)) {"expr", Nothing}
      productionBindings(322) = New String(((2)  - 1)) {"expr", Nothing}
      ' The list shape with arg in place of item: arg alone, then list at 0, index 1 unbound and
      ' arg at 2.
      productionBindings(323) = New String(((1)  - 1)) {"arg"}
      productionBindings(324) = New String(((3)  - 1)) {"list", Nothing, "arg"}
      productionBindings(325) = New String(((1)  - 1)) {"init"}
      productionBindings(326) = New String(((1)  - 1)) {"init"}
      ' Five slots: t at 1 and args at 3.
      productionBindings(327) = New String(((5)  - 1)) {Nothing, "t", Nothing, "args", Nothing}
      ' Entries 328 to 333 all bind init at 1. Entries 329 and 332 have four slots and the others
      ' three, and the extra slot is unbound at the end.
      productionBindings(328) = New String(((3)  - 1)) {Nothing, "init", Nothing}
      productionBindings(329) = New String(((4)  - 1)) {Nothing, "init", Nothing, Nothing}
      productionBindings(330) = New String(((3)  - 1)) {Nothing, "init", Nothing}
      productionBindings(331) = New String(((3)  - 1)) {Nothing, "init", Nothing}
      productionBindings(332) = New String(((4)  - 1)) {Nothing, "init", Nothing, Nothing}
      productionBindings(333) = New String(((3)  - 1)) {Nothing, "init", Nothing}
      productionBindings(334) = New String(((1)  - 1)) {Nothing}
      ' term alone, then termList at 0, index 1 unbound and term at 2 in the next entry. This pair
      ' recurs at 339 and 340, 342 and 343, 357 and 358, 411 and 412, 423 and 424, and 425 and
      ' 426.
      productionBindings(335) = New String(((1)  - 1)) {"term"}
      productionBindings(336) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      productionBindings(337) = New String(((1)  - 1)) {"expr"}
      ' exprs at 1, between two unbound slots.
      productionBindings(338) = New String(((3)  - 1)) {Nothing, "exprs", Nothing}
      productionBindings(339) = New String(((1)  - 1)) {"term"}
      productionBindings(340) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      productionBindings(341) = New String(((1)  - 1)) {Nothing}
      productionBindings(342) = New String(((1)  - 1)) {"term"}
      productionBindings(343) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      productionBindings(344) = New String(((3)  - 1)) {"id", Nothing, "expr"}
      productionBindings(345) = New String(((3)  - 1)) {"id", Nothing, "init"}
      productionBindings(346) = New String(((1)  - 1)) {Nothing}
      ' Entries 347 and 348 are equal, r at 1 of two. Entry 349 binds e alone.
      productionBindings(347) = New String(((2)  - 1)) {Nothing, "r"}
      productionBindings(348) = New String(((2)  - 1)) {Nothing, "r"}
      productionBindings(349) = New String(((1)  - 1)) {"e"}
      ' argList at 1 of three.
      productionBindings(350) = New String(((3)  - 1)) {Nothing, "argList", Nothing}
      productionBindings(351) = New String(((1)  - 1)) {Nothing}
      productionBindings(352) = New String(((1)  - 1)) {Nothing}
      ' Entries 353 and 354 both bind stringLit at 0.
      productionBindings(353) = New String(((1)  - 1)) {"stringLit"}
      productionBindings(354) = New String(((1)  - 1)) {"stringLit"}
      productionBindings(355) = New String(((1)  - 1)) {Nothing}
      productionBindings(356) = New String(((1)  - 1)) {Nothing}
      productionBindings(357) = New String(((1)  - 1)) {"term"}
      productionBindings(358) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      productionBindings(359) = New String(((1)  - 1)) {"name"}
      productionBindings(360) = New String(((1)  - 1)) {"member"}
      productionBindings(361) = New String(((3)  - 1)) {"id", Nothing, "expr"}
      ' Five slots: paramList at 1 and body at 4, with indices 0, 2 and 3 unbound. The next two
      ' entries bind body at 2 and at 1.
      productionBindings(362) = New String(((5)  - 1)) {Nothing, "paramList", Nothing, Nothing, "body"}
      productionBindings(363) = New String(((3)  - 1)) {"param", Nothing, "body"}
      ' from at 0 and body at 1, both bound.
      productionBindings(364) = New String(((2)  - 1)) {"from", "body"}
      productionBindings(365) = New String(((1)  - 1)) {"expr"}
      productionBindings(366) = New String(((1)  - 1)) {Nothing}
      ' Five slots, with three names at the even indices: exprc at 0, exprt at 2 and exprf at 4.
      productionBindings(367) = New String(((5)  - 1)) {"exprc", Nothing, "exprt", Nothing, "exprf"}
      ' exprl at 0 and exprr at 2.
      productionBindings(368) = New String(((3)  - 1)) {"exprl", Nothing, "exprr"}
      productionBindings(369) = New String(((1)  - 1)) {Nothing}
      ' Entries 370 to 382 are thirteen equal three-slot arrays in a row, with l at 0 and r at 2.
      ' The run breaks at entry 383, a single unbound slot, and resumes at 384.
      productionBindings(370) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(371) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(372) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(373) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(374) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(375) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(376) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(377) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(378) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(379) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(380) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(381) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(382) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(383) = New String(((1)  - 1)) {Nothing}
      productionBindings(384) = New String(((3)  - 1)) {"l", Nothing, "r"}
      ' Four symbols with two unbound slots between l and r, so r is at index 3 here rather than 2
      ' as in the surrounding three-slot binary entries.
      productionBindings(385) = New String(((4)  - 1)) {"l", Nothing, Nothing, "r"}
      productionBindings(386) = New String(((1)  - 1)) {Nothing}
      ' Entries 387 to 391 are five more l, Nothing, r arrays, after the one-slot entry 386.
      productionBindings(387) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(388) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(389) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(390) = New String(((3)  - 1)) {"l", Nothing, "r"}
      productionBindings(391) = New String(((3)  - 1)) {"l", Nothing, "r"}
      ' Five slots: type at 1, id at 2 and expr at 4.
      productionBindings(392) = New String(((5)  - 1)) {Nothing, "type", "id", Nothing, "expr"}
      ' Three slots, all bound: clauses at 0, select at 1 and into at 2. The next entry differs
      ' only in binding group at 1.
      productionBindings(393) = New String(((3)  - 1)) {"clauses", "select", "into"}
      productionBindings(394) = New String(((3)  - 1)) {"clauses", "group", "into"}
      ' clauses at 0 and clause at 1, with no unbound slot between them, so clause is at 1, not 2.
      ' Entry 396 then binds clause alone.
      productionBindings(395) = New String(((2)  - 1)) {"clauses", "clause"}
      productionBindings(396) = New String(((1)  - 1)) {"clause"}
      productionBindings(397) = New String(((2)  - 1)) {Nothing, "expr"}
      productionBindings(398) = New String(((3)  - 1)) {Nothing, "id", "body"}
      ' Four slots: expr at 1 and byExpr at 3.
      productionBindings(399) = New String(((4)  - 1)) {Nothing, "expr", Nothing, "byExpr"}
      productionBindings(400) = New String(((1)  - 1)) {Nothing}
      productionBindings(401) = New String(((1)  - 1)) {Nothing}
      productionBindings(402) = New String(((1)  - 1)) {Nothing}
      productionBindings(403) = New String(((1)  - 1)) {Nothing}
      productionBindings(404) = New String(((1)  - 1)) {Nothing}
      productionBindings(405) = New String(((1)  - 1)) {Nothing}
      ' Four slots with id at 1 and expr at 3.
      productionBindings(406) = New String(((4)  - 1)) {Nothing, "id", Nothing, "expr"}
      productionBindings(407) = New String(((2)  - 1)) {Nothing, "expr"}
      ' Nine slots, upper bound (9) - 1 = 8: type at 1 and id at 2, then e1, e2 and e3 at 4, 6 and
      ' 8.
      productionBindings(408) = New String(((9)  - 1)) {Nothing, "type", "id", Nothing, "e1", Nothing, "e2", Nothing, "e3"}
      ' Eleven slots, upper bound 10. The first nine names match the entry before it slot for
      ' slot; intoId is the extra last slot at index 10.
      productionBindings(409) = New String(((11)  - 1)) {Nothing, "type", "id", Nothing, "e1", Nothing, "e2", Nothing, "e3", Nothing, "intoId"}
      ' clauses at 1 of two.
      productionBindings(410) = New String(((2)  - 1)) {Nothing, "clauses"}
      productionBindings(411) = New String(((1)  - 1)) {"term"}
      productionBindings(412) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      productionBindings(413) = New String(((1)  - 1)) {"expr"}
      ' Entries 414 and 415 are equal: expr at 0 and index 1 unbound, the same contents as entries
      ' 321 and 322.
      productionBindings(414) = New String(((2)  - 1)) {"expr", Nothing}
      productionBindings(415) = New String(((2)  - 1)) {"expr", Nothing}
      ' Entries 416 and 417 both bind paramList at index 0, where entry 362 holds it at 1.
      productionBindings(416) = New String(((1)  - 1)) {"paramList"}
      productionBindings(417) = New String(((1)  - 1)) {"paramList"}
      productionBindings(418) = New String(((1)  - 1)) {"expr"}
      productionBindings(419) = New String(((1)  - 1)) {"b"}
      productionBindings(420) = New String(((1)  - 1)) {"id"}
      productionBindings(421) = New String(((1)  - 1)) {Nothing}
      productionBindings(422) = New String(((1)  - 1)) {Nothing}
      productionBindings(423) = New String(((1)  - 1)) {"term"}
      productionBindings(424) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      productionBindings(425) = New String(((1)  - 1)) {"term"}
      productionBindings(426) = New String(((3)  - 1)) {"termList", Nothing, "term"}
      ' Three slots, all bound: mod, type and id at 0, 1 and 2.
      productionBindings(427) = New String(((3)  - 1)) {"mod", "type", "id"}
      productionBindings(428) = New String(((1)  - 1)) {"expr"}
      productionBindings(429) = New String(((1)  - 1)) {"id"}
      ' Entries 430 and 431 are equal: prefix at 0 and id at 2. Entry 546 has the same contents,
      ' and entry 611 the same shape with name in place of id.
      productionBindings(430) = New String(((3)  - 1)) {"prefix", Nothing, "id"}
      productionBindings(431) = New String(((3)  - 1)) {"prefix", Nothing, "id"}
      productionBindings(432) = New String(((1)  - 1)) {Nothing}
      productionBindings(433) = New String(((1)  - 1)) {Nothing}
      productionBindings(434) = New String(((1)  - 1)) {Nothing}
      ' Ten slots, upper bound 9. body is at index 8 and the final symbol is unbound.
      productionBindings(435) = New String(((10)  - 1)) {"attrib", "mods", "part", Nothing, "id", "tparams", "bse", "constr", "body", Nothing}
      ' Six slots: attrib, mods and part at 0 to 2, and id at 4, with the rest unbound. Entry 435
      ' before it names index 0 attrib, while entries 437 and 438 name it attr.
      productionBindings(436) = New String(((6)  - 1)) {"attrib", "mods", "part", Nothing, "id", Nothing}
      ' Ten slots like entry 435, with the same unbound indices 3 and 9. Here ifaces at 6 takes
      ' the place of bse, and tcons at 7 the place of constr.
      productionBindings(437) = New String(((10)  - 1)) {"attr", "mods", "part", Nothing, "id", "tparams", "ifaces", "tcons", "body", Nothing}
      ' Equal to entry 437 except at index 6, where ibase replaces ifaces.
      productionBindings(438) = New String(((10)  - 1)) {"attr", "mods", "part", Nothing, "id", "tparams", "ibase", "tcons", "body", Nothing}
      ' Eleven slots, upper bound 10: rtype at 3, id at 4, tparams at 5, fparams at 7 and tcons at
      ' 9. Entry 496 binds the same names without the unbound slot at 2, so each of them there
      ' sits one index lower.
      productionBindings(439) = New String(((11)  - 1)) {"attr", "mods", Nothing, "rtype", "id", "tparams", Nothing, "fparams", Nothing, "tcons", Nothing}
      ' Seven slots: id at 3, ebase at 4 and ebody at 5.
      productionBindings(440) = New String(((7)  - 1)) {"attr", "mods", Nothing, "id", "ebase", "ebody", Nothing}
      ' Entries 441 to 457 are seventeen one-slot unbound entries, the longest such run after
      ' entries 94 to 113.
      productionBindings(441) = New String(((1)  - 1)) {Nothing}
      productionBindings(442) = New String(((1)  - 1)) {Nothing}
      productionBindings(443) = New String(((1)  - 1)) {Nothing}
      productionBindings(444) = New String(((1)  - 1)) {Nothing}
      productionBindings(445) = New String(((1)  - 1)) {Nothing}
      productionBindings(446) = New String(((1)  - 1)) {Nothing}
      productionBindings(447) = New String(((1)  - 1)) {Nothing}
      productionBindings(448) = New String(((1)  - 1)) {Nothing}
      productionBindings(449) = New String(((1)  - 1)) {Nothing}
      productionBindings(450) = New String(((1)  - 1)) {Nothing}
      productionBindings(451) = New String(((1)  - 1)) {Nothing}
      productionBindings(452) = New String(((1)  - 1)) {Nothing}
      productionBindings(453) = New String(((1)  - 1)) {Nothing}
      productionBindings(454) = New String(((1)  - 1)) {Nothing}
      productionBindings(455) = New String(((1)  - 1)) {Nothing}
      productionBindings(456) = New String(((1)  - 1)) {Nothing}
      productionBindings(457) = New String(((1)  - 1)) {Nothing}
      ' itype at 1 of two.
      productionBindings(458) = New String(((2)  - 1)) {Nothing, "itype"}
      ' decls at 1 of four.
      productionBindings(459) = New String(((4)  - 1)) {Nothing, "decls", Nothing, Nothing}
      productionBindings(460) = New String(((1)  - 1)) {"item"}
      productionBindings(461) = New String(((3)  - 1)) {"list", Nothing, "item"}
      ' attr at 0 and id at 1. Entry 463 adds expr at 3, and entry 488 has the same contents as
      ' this one.
      productionBindings(462) = New String(((2)  - 1)) {"attr", "id"}
      productionBindings(463) = New String(((4)  - 1)) {"attr", "id", Nothing, "expr"}
      productionBindings(464) = New String(((1)  - 1)) {Nothing}
      productionBindings(465) = New String(((1)  - 1)) {Nothing}
      ' tparams at 1, between two unbound slots.
      productionBindings(466) = New String(((3)  - 1)) {Nothing, "tparams", Nothing}
      productionBindings(467) = New String(((1)  - 1)) {"item"}
      ' Unlike the other list entries, this one has no unbound middle slot, so item is at index 1,
      ' not 2.
      productionBindings(468) = New String(((2)  - 1)) {"list", "item"}
      ' Four slots: id at 1 and tcons at 3.
      productionBindings(469) = New String(((4)  - 1)) {Nothing, "id", Nothing, "tcons"}
      productionBindings(470) = New String(((1)  - 1)) {"ccons"}
      productionBindings(471) = New String(((1)  - 1)) {"ncons"}
      productionBindings(472) = New String(((1)  - 1)) {"accessConstraint"}
      ' Entries 473 to 475 combine icons, ncons and ccons. icons is at 0 in 473 but at 2 in 474
      ' and 475, and ncons is at 2 in 473 but at 4 in 475.
      productionBindings(473) = New String(((3)  - 1)) {"icons", Nothing, "ncons"}
      productionBindings(474) = New String(((3)  - 1)) {"ccons", Nothing, "icons"}
      productionBindings(475) = New String(((5)  - 1)) {"ccons", Nothing, "icons", Nothing, "ncons"}
      productionBindings(476) = New String(((1)  - 1)) {Nothing}
      productionBindings(477) = New String(((1)  - 1)) {Nothing}
      productionBindings(478) = New String(((1)  - 1)) {Nothing}
      ' Three slots, none bound.
      productionBindings(479) = New String(((3)  - 1)) {Nothing, Nothing, Nothing}
      productionBindings(480) = New String(((1)  - 1)) {"am"}
      ' ac at 0 and am at 2, after the lone am of entry 480.
      productionBindings(481) = New String(((3)  - 1)) {"ac", Nothing, "am"}
      productionBindings(482) = New String(((1)  - 1)) {"item"}
      productionBindings(483) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(484) = New String(((1)  - 1)) {Nothing}
      productionBindings(485) = New String(((1)  - 1)) {Nothing}
      productionBindings(486) = New String(((1)  - 1)) {"item"}
      productionBindings(487) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(488) = New String(((2)  - 1)) {"attr", "id"}
      productionBindings(489) = New String(((1)  - 1)) {"p"}
      ' Entries 490 and 491 bind list at 1 of two and members at 1 of three. Entries 506 and 507
      ' repeat both.
      productionBindings(490) = New String(((2)  - 1)) {Nothing, "list"}
      productionBindings(491) = New String(((3)  - 1)) {Nothing, "members", Nothing}
      productionBindings(492) = New String(((1)  - 1)) {Nothing}
      productionBindings(493) = New String(((1)  - 1)) {Nothing}
      productionBindings(494) = New String(((1)  - 1)) {Nothing}
      productionBindings(495) = New String(((1)  - 1)) {Nothing}
      productionBindings(496) = New String(((10)  - 1)) {"attr", "mods", "rtype", "id", "tparams", Nothing, "fparams", Nothing, "tcons", Nothing}
      ' Seven slots: ptype at 2, id at 3 and decls at 5. Entry 523 is the same except that it
      ' names index 3 name instead of id.
      productionBindings(497) = New String(((7)  - 1)) {"attr", "mods", "ptype", "id", Nothing, "decls", Nothing}
      ' Six slots: etype at 3 and id at 4, with index 2 unbound.
      productionBindings(498) = New String(((6)  - 1)) {"attr", "mods", Nothing, "etype", "id", Nothing}
      ' Ten slots with itype at 2, fparams at 5 and decls at 8. Indices 3, 4, 6, 7 and 9 are
      ' unbound.
      productionBindings(499) = New String(((10)  - 1)) {"attr", "mods", "itype", Nothing, Nothing, "fparams", Nothing, Nothing, "decls", Nothing}
      ' Entries 500 and 501 are equal: attr at 0 of three, with the other two slots unbound.
      productionBindings(500) = New String(((3)  - 1)) {"attr", Nothing, Nothing}
      productionBindings(501) = New String(((3)  - 1)) {"attr", Nothing, Nothing}
      ' This entry and the next bind gattr and sattr in opposite order. Names follow each
      ' production's own symbol order, so the same name can sit at a different index depending on
      ' the production.
      productionBindings(502) = New String(((6)  - 1)) {"gattr", Nothing, Nothing, "sattr", Nothing, Nothing}
      productionBindings(503) = New String(((6)  - 1)) {"sattr", Nothing, Nothing, "gattr", Nothing, Nothing}
      productionBindings(504) = New String(((1)  - 1)) {"item"}
      productionBindings(505) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(506) = New String(((2)  - 1)) {Nothing, "list"}
      productionBindings(507) = New String(((3)  - 1)) {Nothing, "members", Nothing}
      productionBindings(508) = New String(((1)  - 1)) {Nothing}
      productionBindings(509) = New String(((1)  - 1)) {Nothing}
      productionBindings(510) = New String(((1)  - 1)) {Nothing}
      productionBindings(511) = New String(((1)  - 1)) {Nothing}
      productionBindings(512) = New String(((1)  - 1)) {Nothing}
      productionBindings(513) = New String(((1)  - 1)) {Nothing}
      productionBindings(514) = New String(((1)  - 1)) {Nothing}
      productionBindings(515) = New String(((1)  - 1)) {Nothing}
      productionBindings(516) = New String(((1)  - 1)) {Nothing}
      ' Six slots: ctype at 3 and decls at 4.
      productionBindings(517) = New String(((6)  - 1)) {"attr", "mods", Nothing, "ctype", "decls", Nothing}
      ' Five slots: ftype at 2 and decls at 3, with attr and mods at 0 and 1 as in the entries
      ' around it.
      productionBindings(518) = New String(((5)  - 1)) {"attr", "mods", "ftype", "decls", Nothing}
      productionBindings(519) = New String(((2)  - 1)) {Nothing, Nothing}
      ' header at 0 and body at 1. The next entry keeps header at 0 and leaves index 1 unbound.
      productionBindings(520) = New String(((2)  - 1)) {"header", "body"}
      productionBindings(521) = New String(((2)  - 1)) {"header", Nothing}
      ' attr, mods, decl and body at 0 to 3, all bound. Entry 527 has the same contents.
      productionBindings(522) = New String(((4)  - 1)) {"attr", "mods", "decl", "body"}
      productionBindings(523) = New String(((7)  - 1)) {"attr", "mods", "ptype", "name", Nothing, "decls", Nothing}
      ' Six slots: etype at 3 and decls at 4. The next entry adds name at 4, which pushes decls to
      ' 6 in an eight-slot array.
      productionBindings(524) = New String(((6)  - 1)) {"attr", "mods", Nothing, "etype", "decls", Nothing}
      productionBindings(525) = New String(((8)  - 1)) {"attr", "mods", Nothing, "etype", "name", Nothing, "decls", Nothing}
      ' Six slots: idecl at 2 and adecls at 4.
      productionBindings(526) = New String(((6)  - 1)) {"attr", "mods", "idecl", Nothing, "adecls", Nothing}
      productionBindings(527) = New String(((4)  - 1)) {"attr", "mods", "decl", "body"}
      ' Five slots: id at 0, fparams at 2 and init at 4.
      productionBindings(528) = New String(((5)  - 1)) {"id", Nothing, "fparams", Nothing, "init"}
      productionBindings(529) = New String(((1)  - 1)) {Nothing}
      productionBindings(530) = New String(((1)  - 1)) {Nothing}
      ' Entries 531 and 532 are equal: args at 3 of five, with every other slot unbound.
      productionBindings(531) = New String(((5)  - 1)) {Nothing, Nothing, Nothing, "args", Nothing}
      productionBindings(532) = New String(((5)  - 1)) {Nothing, Nothing, Nothing, "args", Nothing}
      ' Five slots: itype at 0 and fparams at 3. The next entry inserts prefix at 1 and widens to
      ' seven slots, which moves fparams to 5.
      productionBindings(533) = New String(((5)  - 1)) {"itype", Nothing, Nothing, "fparams", Nothing}
      productionBindings(534) = New String(((7)  - 1)) {"itype", "prefix", Nothing, Nothing, Nothing, "fparams", Nothing}
      productionBindings(535) = New String(((1)  - 1)) {"gdecl"}
      ' The single-declaration entries around this one pair gdecl and sdecl in either order. The
      ' index of each name again depends on which one comes first in the production.
      productionBindings(536) = New String(((2)  - 1)) {"gdecl", "sdecl"}
      productionBindings(537) = New String(((1)  - 1)) {"sdecl"}
      productionBindings(538) = New String(((2)  - 1)) {"sdecl", "gdecl"}
      ' Entries 539 and 540 are equal: attr and mods at 0 and 1, body at 3, and index 2 unbound.
      productionBindings(539) = New String(((4)  - 1)) {"attr", "mods", Nothing, "body"}
      productionBindings(540) = New String(((4)  - 1)) {"attr", "mods", Nothing, "body"}
      productionBindings(541) = New String(((1)  - 1)) {Nothing}
      productionBindings(542) = New String(((1)  - 1)) {Nothing}
      productionBindings(543) = New String(((1)  - 1)) {"item"}
      productionBindings(544) = New String(((3)  - 1)) {"list", Nothing, "item"}
      productionBindings(545) = New String(((1)  - 1)) {"id"}
      productionBindings(546) = New String(((3)  - 1)) {"prefix", Nothing, "id"}
      ' adecl and rdecl swap positions between this entry and the next, for the same reason as the
      ' gdecl and sdecl pairs above.
      productionBindings(547) = New String(((2)  - 1)) {"adecl", "rdecl"}
      productionBindings(548) = New String(((2)  - 1)) {"rdecl", "adecl"}
      ' Entries 549 and 550 are equal: attr at 0 and block at 2.
      productionBindings(549) = New String(((3)  - 1)) {"attr", Nothing, "block"}
      productionBindings(550) = New String(((3)  - 1)) {"attr", Nothing, "block"}
      productionBindings(551) = New String(((1)  - 1)) {"id"}
      productionBindings(552) = New String(((3)  - 1)) {"id", Nothing, "init"}
      productionBindings(553) = New String(((1)  - 1)) {Nothing}
      productionBindings(554) = New String(((1)  - 1)) {Nothing}
      productionBindings(555) = New String(((1)  - 1)) {Nothing}
      productionBindings(556) = New String(((1)  - 1)) {Nothing}
      ' Ten symbols: the operand types and names are bound separately, as leftType and lid at
      ' indices 4 and 5 and rightType and rid at indices 7 and 8.
      productionBindings(557) = New String(((10)  - 1)) {"rtype", Nothing, "op", Nothing, "leftType", "lid", Nothing, "rightType", "rid", Nothing}
      ' Entries 558 and 559 are equal seven-slot arrays: ctype at 2, ptype at 4 and id at 5. Entry
      ' 560 keeps ptype and id at 4 and 5 but binds rtype at 0 and op at 2.
      productionBindings(558) = New String(((7)  - 1)) {Nothing, Nothing, "ctype", Nothing, "ptype", "id", Nothing}
      productionBindings(559) = New String(((7)  - 1)) {Nothing, Nothing, "ctype", Nothing, "ptype", "id", Nothing}
      productionBindings(560) = New String(((7)  - 1)) {"rtype", Nothing, "op", Nothing, "ptype", "id", Nothing}
      ' Entries 561 to 575 are fifteen one-slot unbound entries, and entries 577 to 582 continue
      ' the run after the two-slot entry 576.
      productionBindings(561) = New String(((1)  - 1)) {Nothing}
      productionBindings(562) = New String(((1)  - 1)) {Nothing}
      productionBindings(563) = New String(((1)  - 1)) {Nothing}
      productionBindings(564) = New String(((1)  - 1)) {Nothing}
      productionBindings(565) = New String(((1)  - 1)) {Nothing}
      productionBindings(566) = New String(((1)  - 1)) {Nothing}
      productionBindings(567) = New String(((1)  - 1)) {Nothing}
      productionBindings(568) = New String(((1)  - 1)) {Nothing}
      productionBindings(569) = New String(((1)  - 1)) {Nothing}
      productionBindings(570) = New String(((1)  - 1)) {Nothing}
      productionBindings(571) = New String(((1)  - 1)) {Nothing}
      productionBindings(572) = New String(((1)  - 1)) {Nothing}
      productionBindings(573) = New String(((1)  - 1)) {Nothing}
      productionBindings(574) = New String(((1)  - 1)) {Nothing}
      productionBindings(575) = New String(((1)  - 1)) {Nothing}
      ' Two slots, neither bound, among one-slot unbound entries. Its length is 2, not 1.
      productionBindings(576) = New String(((2)  - 1)) {Nothing, Nothing}
      productionBindings(577) = New String(((1)  - 1)) {Nothing}
      productionBindings(578) = New String(((1)  - 1)) {Nothing}
      productionBindings(579) = New String(((1)  - 1)) {Nothing}
      productionBindings(580) = New String(((1)  - 1)) {Nothing}
      productionBindings(581) = New String(((1)  - 1)) {Nothing}
      productionBindings(582) = New String(((1)  - 1)) {Nothing}
      ' Nine slots, upper bound 8: rtype at 2, name at 3, tparams at 4, fparams at 6 and tcons at
      ' 8.
      productionBindings(583) = New String(((9)  - 1)) {"attr", "mods", "rtype", "name", "tparams", Nothing, "fparams", Nothing, "tcons"}
      ' Seven slots with the first five names of entry 583 at the same indices, and indices 5 and
      ' 6 unbound.
      productionBindings(584) = New String(((7)  - 1)) {"attr", "mods", "rtype", "name", "tparams", Nothing, Nothing}
      ' Nine slots like entry 583, with fparams at 6 but index 8 unbound where 583 binds tcons.
      productionBindings(585) = New String(((9)  - 1)) {"attr", "mods", "rtype", "name", "tparams", Nothing, "fparams", Nothing, Nothing}
      productionBindings(586) = New String(((1)  - 1)) {Nothing}
      productionBindings(587) = New String(((1)  - 1)) {Nothing}
      ' list at 1 of two, as in entries 490 and 506.
      productionBindings(588) = New String(((2)  - 1)) {Nothing, "list"}
      ' Entries 589 and 590 are equal: decls at 1 of three.
      productionBindings(589) = New String(((3)  - 1)) {Nothing, "decls", Nothing}
      productionBindings(590) = New String(((3)  - 1)) {Nothing, "decls", Nothing}
      productionBindings(591) = New String(((1)  - 1)) {"decl"}
      productionBindings(592) = New String(((1)  - 1)) {Nothing}
      productionBindings(593) = New String(((1)  - 1)) {Nothing}
      productionBindings(594) = New String(((1)  - 1)) {Nothing}
      productionBindings(595) = New String(((1)  - 1)) {Nothing}
      productionBindings(596) = New String(((1)  - 1)) {Nothing}
      productionBindings(597) = New String(((1)  - 1)) {Nothing}
      productionBindings(598) = New String(((1)  - 1)) {Nothing}
      productionBindings(599) = New String(((1)  - 1)) {Nothing}
      productionBindings(600) = New String(((1)  - 1)) {Nothing}
      productionBindings(601) = New String(((1)  - 1)) {Nothing}
      ' Seven slots: attrs at 0, id at 3 and body at 6. Index 0 is named attrs here, not attr as
      ' in most member entries.
      productionBindings(602) = New String(((7)  - 1)) {"attrs", Nothing, Nothing, "id", Nothing, Nothing, "body"}
      productionBindings(603) = New String(((1)  - 1)) {"item"}
      productionBindings(604) = New String(((3)  - 1)) {"list", Nothing, "item"}
      ' Entries 605 and 606 both bind name at 0, and entry 610 does the same.
      productionBindings(605) = New String(((1)  - 1)) {"name"}
      productionBindings(606) = New String(((1)  - 1)) {"name"}
      productionBindings(607) = New String(((4)  - 1)) {Nothing, "usings", "decls", Nothing}
      ' Five slots with ob and cb bound at the two ends. The next entry has four slots and binds
      ' ob but leaves its last symbol unbound, so cb exists only here.
      productionBindings(608) = New String(((5)  - 1)) {"ob", "usings", "decls", Nothing, "cb"}
      ' Index 0 is bound as ob, where entry 607 leaves it unbound. usings and decls stay at 1 and
      ' 2 in all three entries 607 to 609.
      productionBindings(609) = New String(((4)  - 1)) {"ob", "usings", "decls", Nothing}
      productionBindings(610) = New String(((1)  - 1)) {"name"}
      productionBindings(611) = New String(((3)  - 1)) {"prefix", Nothing, "name"}
      productionBindings(612) = New String(((1)  - 1)) {"lit"}
      productionBindings(613) = New String(((1)  - 1)) {"lit"}
      ' name at 1 of three.
      productionBindings(614) = New String(((3)  - 1)) {Nothing, "name", Nothing}
      ' Five slots: id at 1 and typeRef at 3. Entries 616 and 617 bind typeRef alone at 0.
      productionBindings(615) = New String(((5)  - 1)) {Nothing, "id", Nothing, "typeRef", Nothing}
      productionBindings(616) = New String(((1)  - 1)) {"typeRef"}
      productionBindings(617) = New String(((1)  - 1)) {"typeRef"}
      ' From here to the end each size is (0) - 1 = -1, which in VB creates an empty array of
      ' length 0, not Nothing. A lookup for these productions returns a zero-length array, so code
      ' reading the table gets an empty loop rather than a null reference.
      productionBindings(618) = New String(((0)  - 1)) {}
      ' Entries 618 to 720 are 103 zero-length arrays in a row. 618 is the first index after the
      ' last entry that has any slot.
      productionBindings(619) = New String(((0)  - 1)) {}
      productionBindings(620) = New String(((0)  - 1)) {}
      productionBindings(621) = New String(((0)  - 1)) {}
      productionBindings(622) = New String(((0)  - 1)) {}
      productionBindings(623) = New String(((0)  - 1)) {}
      productionBindings(624) = New String(((0)  - 1)) {}
      productionBindings(625) = New String(((0)  - 1)) {}
      productionBindings(626) = New String(((0)  - 1)) {}
      productionBindings(627) = New String(((0)  - 1)) {}
      productionBindings(628) = New String(((0)  - 1)) {}
      productionBindings(629) = New String(((0)  - 1)) {}
      productionBindings(630) = New String(((0)  - 1)) {}
      productionBindings(631) = New String(((0)  - 1)) {}
      productionBindings(632) = New String(((0)  - 1)) {}
      productionBindings(633) = New String(((0)  - 1)) {}
      productionBindings(634) = New String(((0)  - 1)) {}
      productionBindings(635) = New String(((0)  - 1)) {}
      productionBindings(636) = New String(((0)  - 1)) {}
      productionBindings(637) = New String(((0)  - 1)) {}
      productionBindings(638) = New String(((0)  - 1)) {}
      productionBindings(639) = New String(((0)  - 1)) {}
      productionBindings(640) = New String(((0)  - 1)) {}
      productionBindings(641) = New String(((0)  - 1)) {}
      productionBindings(642) = New String(((0)  - 1)) {}
      productionBindings(643) = New String(((0)  - 1)) {}
      productionBindings(644) = New String(((0)  - 1)) {}
      productionBindings(645) = New String(((0)  - 1)) {}
      productionBindings(646) = New String(((0)  - 1)) {}
      productionBindings(647) = New String(((0)  - 1)) {}
      productionBindings(648) = New String(((0)  - 1)) {}
      productionBindings(649) = New String(((0)  - 1)) {}
      productionBindings(650) = New String(((0)  - 1)) {}
      productionBindings(651) = New String(((0)  - 1)) {}
      productionBindings(652) = New String(((0)  - 1)) {}
      productionBindings(653) = New String(((0)  - 1)) {}
      productionBindings(654) = New String(((0)  - 1)) {}
      productionBindings(655) = New String(((0)  - 1)) {}
      productionBindings(656) = New String(((0)  - 1)) {}
      productionBindings(657) = New String(((0)  - 1)) {}
      productionBindings(658) = New String(((0)  - 1)) {}
      productionBindings(659) = New String(((0)  - 1)) {}
      productionBindings(660) = New String(((0)  - 1)) {}
      productionBindings(661) = New String(((0)  - 1)) {}
      productionBindings(662) = New String(((0)  - 1)) {}
      productionBindings(663) = New String(((0)  - 1)) {}
      productionBindings(664) = New String(((0)  - 1)) {}
      productionBindings(665) = New String(((0)  - 1)) {}
      productionBindings(666) = New String(((0)  - 1)) {}
      productionBindings(667) = New String(((0)  - 1)) {}
      productionBindings(668) = New String(((0)  - 1)) {}
      productionBindings(669) = New String(((0)  - 1)) {}
      ' Each assignment in this run uses the empty initializer {}, the only list that matches an
      ' upper bound of -1. Any element written between the braces would not compile.
      productionBindings(670) = New String(((0)  - 1)) {}
      productionBindings(671) = New String(((0)  - 1)) {}
      productionBindings(672) = New String(((0)  - 1)) {}
      productionBindings(673) = New String(((0)  - 1)) {}
      productionBindings(674) = New String(((0)  - 1)) {}
      productionBindings(675) = New String(((0)  - 1)) {}
      productionBindings(676) = New String(((0)  - 1)) {}
      productionBindings(677) = New String(((0)  - 1)) {}
      productionBindings(678) = New String(((0)  - 1)) {}
      productionBindings(679) = New String(((0)  - 1)) {}
      productionBindings(680) = New String(((0)  - 1)) {}
      productionBindings(681) = New String(((0)  - 1)) {}
      productionBindings(682) = New String(((0)  - 1)) {}
      productionBindings(683) = New String(((0)  - 1)) {}
      productionBindings(684) = New String(((0)  - 1)) {}
      productionBindings(685) = New String(((0)  - 1)) {}
      productionBindings(686) = New String(((0)  - 1)) {}
      productionBindings(687) = New String(((0)  - 1)) {}
      productionBindings(688) = New String(((0)  - 1)) {}
      productionBindings(689) = New String(((0)  - 1)) {}
      productionBindings(690) = New String(((0)  - 1)) {}
      productionBindings(691) = New String(((0)  - 1)) {}
      productionBindings(692) = New String(((0)  - 1)) {}
      productionBindings(693) = New String(((0)  - 1)) {}
      productionBindings(694) = New String(((0)  - 1)) {}
      productionBindings(695) = New String(((0)  - 1)) {}
      productionBindings(696) = New String(((0)  - 1)) {}
      productionBindings(697) = New String(((0)  - 1)) {}
      productionBindings(698) = New String(((0)  - 1)) {}
      productionBindings(699) = New String(((0)  - 1)) {}
      productionBindings(700) = New String(((0)  - 1)) {}
      productionBindings(701) = New String(((0)  - 1)) {}
      productionBindings(702) = New String(((0)  - 1)) {}
      productionBindings(703) = New String(((0)  - 1)) {}
      productionBindings(704) = New String(((0)  - 1)) {}
      productionBindings(705) = New String(((0)  - 1)) {}
      productionBindings(706) = New String(((0)  - 1)) {}
      productionBindings(707) = New String(((0)  - 1)) {}
      productionBindings(708) = New String(((0)  - 1)) {}
      productionBindings(709) = New String(((0)  - 1)) {}
      productionBindings(710) = New String(((0)  - 1)) {}
      productionBindings(711) = New String(((0)  - 1)) {}
      productionBindings(712) = New String(((0)  - 1)) {}
      productionBindings(713) = New String(((0)  - 1)) {}
      productionBindings(714) = New String(((0)  - 1)) {}
      productionBindings(715) = New String(((0)  - 1)) {}
      productionBindings(716) = New String(((0)  - 1)) {}
      productionBindings(717) = New String(((0)  - 1)) {}
      productionBindings(718) = New String(((0)  - 1)) {}
      productionBindings(719) = New String(((0)  - 1)) {}
      ' Entry 720 closes the table. Like every zero-length entry before it, it allocates its own
      ' empty array instead of sharing one.
      productionBindings(720) = New String(((0)  - 1)) {}
    End Sub
  End Class
End Namespace
