' Builds the parser's shared state once per type: a parser factory and a lexer, both loaded
' through ParserBase with CCSharp20Parser as the type argument, and productionBindings, a jagged
' table with one string array for each index from 0 to 620. The shared constructor runs the steps
' in a fixed order: factory, then lexer, then table. The table is therefore filled only if both
' loads return. Each inner array holds a name or Nothing in each slot, and slot counts range from
' zero to eleven. No entry refers to another, so one entry can be edited alone as long as its
' index stays within the array bound.
#Region "Imports directives"
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Languages
#End Region

Imports System.ComponentModel

Namespace Languages.CSharp
	Partial Public Class CCSharp20Parser
		Inherits Microsoft.Modeling.Languages.ParserBase

        ''' <summary>
        ''' The shared constructor runs once, before the first use of the type, and the runtime
        ''' serializes it across threads. If loading the parser or the lexer throws, the type
        ''' initializer fails. Every later use of the class then throws TypeInitializationException,
        ''' so the binding table is never reachable half-filled.
        ''' </summary>
        Shared Sub New()
            ' The factory is loaded first, and the lexer and the binding table are built only
            ' after this call returns. A failure here leaves both of them unassigned.
            __parserFactory = ParserBase.LoadParser(GetType(CCSharp20Parser), Nothing)
            ' The lexer is loaded by the same type argument as the parser tables above.
            __lexer = ParserBase.LoadLexer(GetType(CCSharp20Parser))
            ' In VB the 620 is the upper bound, so this allocates 621 entries, indices 0 to 620,
            ' one per production. Every index in that range is assigned below, so no entry is left
            ' as Nothing. A production numbered 621 or higher would need this bound raised, or its
            ' assignment throws IndexOutOfRangeException.
            productionBindings = New String(620)() {}
            ' Each inner array lists, slot by slot, the name bound to each part of this
            ' production, in the order the parts appear. A Nothing slot is a part that gets no
            ' name. The slot count is therefore the part count: entry 8 has four slots, and only
            ' slots 1 and 2 are named.
            productionBindings(0) = New String() {"cu"}
            ' Entries 0 and 1 each have exactly one slot, named "cu" and "unit". Slot 0 is the
            ' only readable position in either, and reading slot 1 of either would throw
            ' IndexOutOfRangeException because Length is 1.
            productionBindings(1) = New String() {"unit"}
            productionBindings(2) = New String() {"usings", "decls"}
            ' This entry has the same names as entry 2 plus one unnamed trailing part. The two
            ' rules bind "usings" and "decls" at the same positions but differ in length by one
            ' slot.
            productionBindings(3) = New String() {"usings", "decls", Nothing}
            ' Entries 4 and 5 are equal one-slot arrays naming "dir", and entries 6 and 7 repeat
            ' the pattern with "decl". Each line creates its own array with New, so the twins
            ' share contents but not storage, and changing one entry leaves its twin untouched.
            productionBindings(4) = New String() {"dir"}
            productionBindings(5) = New String() {"dir"}
            productionBindings(6) = New String() {"decl"}
            productionBindings(7) = New String() {"decl"}
            productionBindings(8) = New String() {Nothing, "name", "body", Nothing}
            ' A one-slot Nothing entry still has one part; it simply binds no name to it. The
            ' empty arrays from entry 530 onward have no slots at all.
            productionBindings(9) = New String() {Nothing}
            productionBindings(10) = New String() {Nothing}
            productionBindings(11) = New String() {Nothing}
            productionBindings(12) = New String() {Nothing}
            ' Here the middle part is bound as "o". The binary rules from entry 323 onward leave
            ' their middle part unnamed, so this is the only rule that exposes it under the name
            ' "o".
            productionBindings(13) = New String() {Nothing}
            productionBindings(14) = New String() {Nothing}
            productionBindings(15) = New String() {Nothing}
            ' Entry 16 has five slots, with "tgt" at 1 and "attrs" at 2, and entry 291 holds the
            ' same five values in the same order. Entry 17 has only two slots and puts "tgt" at
            ' slot 0. The index of "tgt" therefore depends on which entry is read.
            productionBindings(16) = New String() {Nothing, "tgt", "attrs", Nothing, Nothing}
            productionBindings(17) = New String() {"tgt", Nothing}
            productionBindings(18) = New String() {"item"}
            ' Together with entry 42, this is the list pattern used throughout the table. The
            ' one-part rule binds the first element as "item". The three-part rule binds the list
            ' built so far as "list", leaves the middle part unnamed, and binds the new element as
            ' "item". The same pair recurs at entries 28 and 29, 30 and 31, 115 and 116, 142 and
            ' 143, 146 and 147, and several later pairs.
            productionBindings(19) = New String() {"list", Nothing, "item"}
            ' Entry 20 binds "atype" and "args" in adjacent slots 0 and 1. Entries 72 and 73 keep
            ' "atype" at slot 0 but pair it with "rspec", so slot 1 has a different name depending
            ' on the entry.
            productionBindings(20) = New String() {"atype", "args"}
            ' Entry 21 names its single slot "id". Entries 22 and 23 add "prefix" at slot 0, leave
            ' slot 1 unnamed and move "id" to slot 2. Entries 458 and 459 repeat this one-slot and
            ' three-slot shape, and entries 522 and 523 repeat it with "name" in place of "id".
            productionBindings(21) = New String() {"id"}
            productionBindings(22) = New String() {"prefix", Nothing, "id"}
            productionBindings(23) = New String() {"prefix", Nothing, "id"}
            productionBindings(24) = New String() {Nothing}
            ' In entries 25 to 27, "pargs" and "nargs" sit between unnamed outer slots. When only
            ' one name is present it is slot 1 of a three-slot array. Entry 26 has both: "pargs"
            ' is slot 1, "nargs" is slot 3, and the array grows to five slots with Nothing at 0, 2
            ' and 4.
            productionBindings(25) = New String() {Nothing, "pargs", Nothing}
            productionBindings(26) = New String() {Nothing, "pargs", Nothing, "nargs", Nothing}
            productionBindings(27) = New String() {Nothing, "nargs", Nothing}
            productionBindings(28) = New String() {"item"}
            productionBindings(29) = New String() {"list", Nothing, "item"}
            productionBindings(30) = New String() {"item"}
            productionBindings(31) = New String() {"list", Nothing, "item"}
            ' Entry 32 binds "id" at slot 0 and "expr" at slot 2, with an unnamed slot between
            ' them. Entry 283 has the same three values in the same order.
            productionBindings(32) = New String() {"id", Nothing, "expr"}
            productionBindings(33) = New String() {Nothing}
            productionBindings(34) = New String() {"expr"}
            productionBindings(35) = New String() {"expr"}
            productionBindings(36) = New String() {"expr"}
            ' Entry 37 names all three of its slots and holds no Nothing. "l" at slot 0 and "r" at
            ' slot 2 sit where the three-slot binary entries from 323 onward put them, so only
            ' slot 1 differs between this entry and those.
            productionBindings(37) = New String() {"l", "o", "r"}
            productionBindings(38) = New String() {"expr"}
            ' Entries 39 to 44 each have two slots with slot 0 unnamed. Entries 39 to 42 name slot
            ' 1 "expr", entry 43 names it "ptr" and entry 44 names it "variable". Code that looks
            ' for "expr" at slot 1 finds it in the first four entries only.
            productionBindings(39) = New String() {Nothing, "expr"}
            productionBindings(40) = New String() {Nothing, "expr"}
            productionBindings(41) = New String() {Nothing, "expr"}
            productionBindings(42) = New String() {Nothing, "expr"}
            productionBindings(43) = New String() {Nothing, "ptr"}
            productionBindings(44) = New String() {Nothing, "variable"}
            productionBindings(45) = New String() {Nothing}
            productionBindings(46) = New String() {Nothing}
            productionBindings(47) = New String() {Nothing}
            productionBindings(48) = New String() {Nothing}
            productionBindings(49) = New String() {Nothing}
            productionBindings(50) = New String() {Nothing}
            productionBindings(51) = New String() {Nothing}
            productionBindings(52) = New String() {Nothing}
            productionBindings(53) = New String() {Nothing}
            productionBindings(54) = New String() {Nothing}
            productionBindings(55) = New String() {Nothing}
            productionBindings(56) = New String() {Nothing}
            productionBindings(57) = New String() {Nothing}
            productionBindings(58) = New String() {Nothing, Nothing, Nothing}
            productionBindings(59) = New String() {Nothing}
            productionBindings(60) = New String() {Nothing}
            productionBindings(61) = New String() {Nothing, "expr"}
            productionBindings(62) = New String() {Nothing, "expr"}
            ' Entry 63 has four slots, naming "t" at 1 and "expr" at 3. Entries 61 and 62 have two
            ' slots with "expr" at 1. The same name is therefore at index 1 or 3 depending on the
            ' entry.
            productionBindings(63) = New String() {Nothing, "t", Nothing, "expr"}
            productionBindings(64) = New String() {Nothing}
            productionBindings(65) = New String() {Nothing}
            productionBindings(66) = New String() {Nothing}
            productionBindings(67) = New String() {Nothing}
            productionBindings(68) = New String() {Nothing}
            productionBindings(69) = New String() {Nothing}
            productionBindings(70) = New String() {Nothing}
            productionBindings(71) = New String() {Nothing}
            ' Entries 74 and 76 bind "et" at slot 0 and leave slot 1 unnamed. Entry 75 between
            ' them has the same two-slot length with both slots Nothing.
            productionBindings(72) = New String() {"atype", "rspec"}
            productionBindings(73) = New String() {"atype", "rspec"}
            productionBindings(74) = New String() {"et", Nothing}
            productionBindings(75) = New String() {Nothing, Nothing}
            productionBindings(76) = New String() {"et", Nothing}
            ' Entry 77 binds "rt" at slot 0 and "am" at slot 2, and entries 90 and 91 repeat it
            ' exactly. "am" is also slot 2 in entry 394, after "ac". In the one-slot entry 393 it
            ' is slot 0.
            productionBindings(77) = New String() {"rt", Nothing, "am"}
            productionBindings(78) = New String() {"t"}
            productionBindings(79) = New String() {"t"}
            productionBindings(80) = New String() {"a"}
            productionBindings(81) = New String() {Nothing}
            productionBindings(82) = New String() {Nothing}
            productionBindings(83) = New String() {Nothing}
            productionBindings(84) = New String() {Nothing}
            productionBindings(85) = New String() {Nothing}
            productionBindings(86) = New String() {Nothing}
            productionBindings(87) = New String() {Nothing}
            productionBindings(88) = New String() {Nothing}
            ' Entry 89 has three slots and names only the middle one, "dseps".
            productionBindings(89) = New String() {Nothing, "dseps", Nothing}
            productionBindings(90) = New String() {"rt", Nothing, "am"}
            productionBindings(91) = New String() {"rt", Nothing, "am"}
            ' Entries 92 to 111 are twenty one-slot arrays, each holding only Nothing. Each
            ' reports Length 1, which sets them apart from the zero-length arrays at the end of
            ' the table even though neither kind names anything.
            productionBindings(92) = New String() {Nothing}
            productionBindings(93) = New String() {Nothing}
            productionBindings(94) = New String() {Nothing}
            productionBindings(95) = New String() {Nothing}
            productionBindings(96) = New String() {Nothing}
            productionBindings(97) = New String() {Nothing}
            productionBindings(98) = New String() {Nothing}
            productionBindings(99) = New String() {Nothing}
            productionBindings(100) = New String() {Nothing}
            productionBindings(101) = New String() {Nothing}
            productionBindings(102) = New String() {Nothing}
            productionBindings(103) = New String() {Nothing}
            productionBindings(104) = New String() {Nothing}
            productionBindings(105) = New String() {Nothing}
            productionBindings(106) = New String() {Nothing}
            productionBindings(107) = New String() {Nothing}
            productionBindings(108) = New String() {Nothing}
            productionBindings(109) = New String() {Nothing}
            productionBindings(110) = New String() {Nothing}
            productionBindings(111) = New String() {Nothing}
            ' Entries 112 and 113 hold identical four-slot arrays with "expr" at 0 and "typeArgs"
            ' at 2. Slots 1 and 3 are unnamed.
            productionBindings(112) = New String() {"expr", Nothing, "typeArgs", Nothing}
            productionBindings(113) = New String() {"expr", Nothing, "typeArgs", Nothing}
            productionBindings(114) = New String() {"id"}
            productionBindings(115) = New String() {"item"}
            productionBindings(116) = New String() {"list", Nothing, "item"}
            ' Entries 117 to 119 all put "id" at slot 2 of three slots. Slot 0 is "expr" in entry
            ' 117 and "t" in entries 118 and 119. Entry 161 uses the same shape with "container"
            ' at slot 0.
            productionBindings(117) = New String() {"expr", Nothing, "id"}
            productionBindings(118) = New String() {"t", Nothing, "id"}
            productionBindings(119) = New String() {"t", Nothing, "id"}
            productionBindings(120) = New String() {Nothing}
            productionBindings(121) = New String() {Nothing}
            ' "genParams" is slot 4 in the six-slot entries 122 and 124 and slot 2 in the
            ' four-slot entry 125. "id" is slot 2 in entries 122 to 124 and slot 0 in entry 125.
            ' Entry 123 stops at three slots and has no "genParams".
            productionBindings(122) = New String() {"prefix", Nothing, "id", Nothing, "genParams", Nothing}
            productionBindings(123) = New String() {Nothing, Nothing, "id"}
            productionBindings(124) = New String() {Nothing, Nothing, "id", Nothing, "genParams", Nothing}
            productionBindings(125) = New String() {"id", Nothing, "genParams", Nothing}
            productionBindings(126) = New String() {Nothing}
            productionBindings(127) = New String() {Nothing}
            productionBindings(128) = New String() {Nothing}
            productionBindings(129) = New String() {Nothing}
            productionBindings(130) = New String() {Nothing}
            productionBindings(131) = New String() {Nothing}
            productionBindings(132) = New String() {Nothing}
            productionBindings(133) = New String() {Nothing}
            productionBindings(134) = New String() {Nothing}
            productionBindings(135) = New String() {Nothing}
            productionBindings(136) = New String() {Nothing}
            productionBindings(137) = New String() {Nothing}
            productionBindings(138) = New String() {Nothing}
            productionBindings(139) = New String() {Nothing}
            ' This entry has seven slots, with names at 1, 3, 5 and 6. "r" and "init" sit next to
            ' each other with no unnamed part between them.
            productionBindings(140) = New String() {Nothing, "t", Nothing, "list", Nothing, "r", "init"}
            ' Entry 141 keeps "t" at slot 1 as entry 140 does, but it has no "list" or "r" and
            ' places "init" at slot 2 instead of slot 6.
            productionBindings(141) = New String() {Nothing, "t", "init"}
            productionBindings(142) = New String() {"item"}
            productionBindings(143) = New String() {"list", Nothing, "item"}
            ' Entries 144 and 145 both bind "list" at slot 1. Entry 145 adds a fourth unnamed
            ' slot, so its Length is 4 where entry 144's is 3.
            productionBindings(144) = New String() {Nothing, "list", Nothing}
            productionBindings(145) = New String() {Nothing, "list", Nothing, Nothing}
            productionBindings(146) = New String() {"item"}
            productionBindings(147) = New String() {"list", Nothing, "item"}
            productionBindings(148) = New String() {Nothing}
            productionBindings(149) = New String() {Nothing}
            ' Entries 150 to 155 are six equal one-slot arrays named "lit". Entries 524 and 525
            ' hold the same single name.
            productionBindings(150) = New String() {"lit"}
            productionBindings(151) = New String() {"lit"}
            productionBindings(152) = New String() {"lit"}
            productionBindings(153) = New String() {"lit"}
            productionBindings(154) = New String() {"lit"}
            productionBindings(155) = New String() {"lit"}
            ' Entry 156 binds "expr" in the middle of three slots. Entries 253, 254 and 278 have
            ' the same three values.
            productionBindings(156) = New String() {Nothing, "expr", Nothing}
            productionBindings(157) = New String() {Nothing}
            productionBindings(158) = New String() {Nothing}
            productionBindings(159) = New String() {Nothing}
            productionBindings(160) = New String() {Nothing}
            ' Entry 161 binds "container" at slot 0 and "id" at slot 2. Entry 162 that follows has
            ' four slots and names only slot 2, "ty".
            productionBindings(161) = New String() {"container", Nothing, "id"}
            productionBindings(162) = New String() {Nothing, Nothing, "ty", Nothing}
            productionBindings(163) = New String() {"expr", Nothing, "list", Nothing}
            productionBindings(164) = New String() {Nothing}
            productionBindings(165) = New String() {Nothing}
            ' Entry 166 has three slots: slot 0 is unnamed, "sig" is 1 and "block" is 2.
            productionBindings(166) = New String() {Nothing, "sig", "block"}
            ' Entries 167 to 172 all have four slots and name at most slot 2. That slot is "t" in
            ' entries 167 to 169, unnamed in entry 170, and "expr" in entries 171 and 172.
            productionBindings(167) = New String() {Nothing, Nothing, "t", Nothing}
            productionBindings(168) = New String() {Nothing, Nothing, "t", Nothing}
            productionBindings(169) = New String() {Nothing, Nothing, "t", Nothing}
            productionBindings(170) = New String() {Nothing, Nothing, Nothing, Nothing}
            productionBindings(171) = New String() {Nothing, Nothing, "expr", Nothing}
            productionBindings(172) = New String() {Nothing, Nothing, "expr", Nothing}
            ' "gds" is always the last slot in entries 173 to 175. It is slot 1 in the two-slot
            ' entry 173 and slot 3 in entries 174 and 175, where "id" moves to slot 2. Slot 0 is
            ' "t" in entry 174 and "utn" in entry 175.
            productionBindings(173) = New String() {"id", "gds"}
            productionBindings(174) = New String() {"t", Nothing, "id", "gds"}
            productionBindings(175) = New String() {"utn", Nothing, "id", "gds"}
            ' "ct" is slot 1 of three in entry 176 and slot 0 of two in entry 178. Entry 177
            ' between them is a single unnamed slot.
            productionBindings(176) = New String() {Nothing, "ct", Nothing}
            productionBindings(177) = New String() {Nothing}
            productionBindings(178) = New String() {"ct", Nothing}
            ' Entries 179 and 180 share one shape, a named middle slot between two unnamed ones,
            ' and differ only in the name: "list" in entry 179, "stmts" in entry 180.
            productionBindings(179) = New String() {Nothing, "list", Nothing}
            productionBindings(180) = New String() {Nothing, "stmts", Nothing}
            productionBindings(181) = New String() {Nothing}
            productionBindings(182) = New String() {Nothing}
            productionBindings(183) = New String() {Nothing}
            productionBindings(184) = New String() {Nothing, Nothing}
            ' Entry 185 binds "id" at slot 0 and "stmt" at slot 2. Entries 186 and 187 are equal
            ' two-slot arrays with "decl" at slot 0 and slot 1 unnamed.
            productionBindings(185) = New String() {"id", Nothing, "stmt"}
            productionBindings(186) = New String() {"decl", Nothing}
            productionBindings(187) = New String() {"decl", Nothing}
            productionBindings(188) = New String() {Nothing}
            productionBindings(189) = New String() {Nothing}
            productionBindings(190) = New String() {Nothing}
            productionBindings(191) = New String() {Nothing}
            productionBindings(192) = New String() {Nothing}
            productionBindings(193) = New String() {Nothing}
            productionBindings(194) = New String() {Nothing}
            productionBindings(195) = New String() {Nothing}
            productionBindings(196) = New String() {Nothing}
            productionBindings(197) = New String() {Nothing}
            productionBindings(198) = New String() {Nothing}
            productionBindings(199) = New String() {Nothing}
            ' Entries 200 and 201 are identical, with "stmts" at slot 2 of four. Entry 227 repeats
            ' the same four values.
            productionBindings(200) = New String() {Nothing, Nothing, "stmts", Nothing}
            productionBindings(201) = New String() {Nothing, Nothing, "stmts", Nothing}
            productionBindings(202) = New String() {Nothing}
            ' Entries 203 to 205 each bind "expr" at slot 0 of two, with slot 1 unnamed. Entries
            ' 305 and 306 use the same two values.
            productionBindings(203) = New String() {"expr", Nothing}
            productionBindings(204) = New String() {"expr", Nothing}
            productionBindings(205) = New String() {"expr", Nothing}
            productionBindings(206) = New String() {Nothing}
            productionBindings(207) = New String() {Nothing}
            productionBindings(208) = New String() {Nothing}
            productionBindings(209) = New String() {Nothing}
            productionBindings(210) = New String() {Nothing}
            productionBindings(211) = New String() {Nothing}
            productionBindings(212) = New String() {Nothing}
            productionBindings(213) = New String() {Nothing}
            productionBindings(214) = New String() {Nothing}
            productionBindings(215) = New String() {Nothing}
            productionBindings(216) = New String() {Nothing}
            productionBindings(217) = New String() {Nothing}
            productionBindings(218) = New String() {Nothing}
            ' Entries 219 to 221 all put "block" in slot 1. "cclauses" or "fclause" takes slot 2
            ' when it appears alone. When both appear, they take slots 2 and 3 in that order.
            productionBindings(219) = New String() {Nothing, "block", "cclauses"}
            productionBindings(220) = New String() {Nothing, "block", "fclause"}
            productionBindings(221) = New String() {Nothing, "block", "cclauses", "fclause"}
            ' Entries 222 and 223 have two slots and bind "block" at slot 1. Entries 241 and 243
            ' use the same two values.
            productionBindings(222) = New String() {Nothing, "block"}
            productionBindings(223) = New String() {Nothing, "block"}
            ' Entries 224 and 225 both have five slots with "stmt" at slot 4. They differ only at
            ' slot 2, which is "expr" in entry 224 and "acq" in entry 225. Entries 256 and 273
            ' have the same five values as entry 224.
            productionBindings(224) = New String() {Nothing, Nothing, "expr", Nothing, "stmt"}
            productionBindings(225) = New String() {Nothing, Nothing, "acq", Nothing, "stmt"}
            ' This entry has eight slots, and "uptr" and "id" are adjacent in slots 2 and 3 with
            ' no unnamed part between them.
            productionBindings(226) = New String() {Nothing, Nothing, "uptr", "id", Nothing, "expr", Nothing, "emst"}
            ' Entry 227 is the same four-slot shape as entries 200 and 201, with "stmts" at slot
            ' 2.
            productionBindings(227) = New String() {Nothing, Nothing, "stmts", Nothing}
            ' Entry 260 repeats these eight slots exactly, so both rules bind the same names at
            ' the same positions.
            productionBindings(228) = New String() {Nothing, Nothing, "varType", "varName", Nothing, "collExpr", Nothing, "body"}
            productionBindings(229) = New String() {Nothing}
            productionBindings(230) = New String() {Nothing}
            productionBindings(231) = New String() {Nothing}
            ' Entry 232 binds "t" and "decls" at slots 0 and 1. Entries 233 and 234 are a list
            ' pair using "decl" for the element and "decls" for the list built so far. Entries 235
            ' and 236 bind "id" at slot 0, and entry 236 adds "init" at slot 2. Entries 464 and
            ' 465 repeat that last pair.
            productionBindings(232) = New String() {"t", "decls"}
            productionBindings(233) = New String() {"decl"}
            productionBindings(234) = New String() {"decls", Nothing, "decl"}
            productionBindings(235) = New String() {"id"}
            productionBindings(236) = New String() {"id", Nothing, "init"}
            productionBindings(237) = New String() {Nothing}
            productionBindings(238) = New String() {Nothing}
            ' Entry 239 names its only slot "sclauses". Entry 240 keeps it at slot 0 and adds
            ' "gclause" at slot 1.
            productionBindings(239) = New String() {"sclauses"}
            productionBindings(240) = New String() {"sclauses", "gclause"}
            productionBindings(241) = New String() {Nothing, "block"}
            ' Entry 242 has six slots: "ctype" and "id" sit next to each other at 2 and 3, and
            ' "block" is at 5.
            productionBindings(242) = New String() {Nothing, Nothing, "ctype", "id", Nothing, "block"}
            productionBindings(243) = New String() {Nothing, "block"}
            productionBindings(244) = New String() {Nothing}
            productionBindings(245) = New String() {Nothing}
            productionBindings(246) = New String() {Nothing, Nothing}
            productionBindings(247) = New String() {Nothing, Nothing}
            ' Entries 248 to 252 differ in length and naming. Entry 248 has "id" in the middle of
            ' three slots. Entries 249 and 251 have "expr" at slot 2 of four. Entries 250 and 252
            ' are three unnamed slots.
            productionBindings(248) = New String() {Nothing, "id", Nothing}
            productionBindings(249) = New String() {Nothing, Nothing, "expr", Nothing}
            productionBindings(250) = New String() {Nothing, Nothing, Nothing}
            productionBindings(251) = New String() {Nothing, Nothing, "expr", Nothing}
            productionBindings(252) = New String() {Nothing, Nothing, Nothing}
            productionBindings(253) = New String() {Nothing, "expr", Nothing}
            productionBindings(254) = New String() {Nothing, "expr", Nothing}
            productionBindings(255) = New String() {Nothing}
            ' Entries 256 and 257 bind "expr" and "stmt" in opposite order. Entry 256 has "expr"
            ' at 2 and "stmt" at 4 in five slots. Entry 257 has six slots, with "stmt" at 1 and
            ' "expr" at 4.
            productionBindings(256) = New String() {Nothing, Nothing, "expr", Nothing, "stmt"}
            productionBindings(257) = New String() {Nothing, "stmt", Nothing, Nothing, "expr", Nothing}
            ' Entry 258 has nine slots, and its names sit at even positions: "init" at 2, "pred"
            ' at 4, "iter" at 6 and "body" at 8. Every odd slot and slot 0 are unnamed.
            productionBindings(258) = New String() {Nothing, Nothing, "init", Nothing, "pred", Nothing, "iter", Nothing, "body"}
            ' Entry 259 has five slots and keeps "init" at slot 2, the same index as in entry 258.
            ' It names nothing after it.
            productionBindings(259) = New String() {Nothing, Nothing, "init", Nothing, Nothing}
            productionBindings(260) = New String() {Nothing, Nothing, "varType", "varName", Nothing, "collExpr", Nothing, "body"}
            productionBindings(261) = New String() {Nothing}
            productionBindings(262) = New String() {Nothing}
            productionBindings(263) = New String() {Nothing}
            productionBindings(264) = New String() {Nothing}
            ' Entries 265 to 269 name "expr". Entry 266 is the three-slot list form, with "exprs"
            ' at slot 0 and the new "expr" at slot 2. The others are single-slot.
            productionBindings(265) = New String() {"expr"}
            productionBindings(266) = New String() {"exprs", Nothing, "expr"}
            productionBindings(267) = New String() {"expr"}
            productionBindings(268) = New String() {"expr"}
            productionBindings(269) = New String() {"expr"}
            productionBindings(270) = New String() {Nothing}
            productionBindings(271) = New String() {Nothing}
            productionBindings(272) = New String() {Nothing}
            productionBindings(273) = New String() {Nothing, Nothing, "expr", Nothing, "stmt"}
            ' Entry 274 has seven slots: "expr" at 2, "stmt1" at 4 and "stmt2" at 6. Entry 273
            ' stops at five slots with a single "stmt" at slot 4.
            productionBindings(274) = New String() {Nothing, Nothing, "expr", Nothing, "stmt1", Nothing, "stmt2"}
            productionBindings(275) = New String() {Nothing, Nothing, "expr", Nothing, "block"}
            ' Entry 276 names only its middle slot, "sections". Entry 277 binds "labels" and
            ' "stmts" at slots 0 and 1. Entry 279 has two unnamed slots.
            productionBindings(276) = New String() {Nothing, "sections", Nothing}
            productionBindings(277) = New String() {"labels", "stmts"}
            productionBindings(278) = New String() {Nothing, "expr", Nothing}
            productionBindings(279) = New String() {Nothing, Nothing}
            ' Entry 280 binds "t" and "decls" one slot later than entry 232 does. Here they are
            ' slots 1 and 2 after an unnamed slot 0, while in entry 232 they are slots 0 and 1.
            ' Entries 281 and 282 repeat the "decl" and "decls" list pair of entries 233 and 234.
            productionBindings(280) = New String() {Nothing, "t", "decls"}
            productionBindings(281) = New String() {"decl"}
            productionBindings(282) = New String() {"decls", Nothing, "decl"}
            productionBindings(283) = New String() {"id", Nothing, "expr"}
            ' Entry 284 names "fparams" alone. Entry 285 keeps it at slot 0 and adds "pary" at
            ' slot 2. Entry 286 names "pary" alone at slot 0.
            productionBindings(284) = New String() {"fparams"}
            productionBindings(285) = New String() {"fparams", Nothing, "pary"}
            productionBindings(286) = New String() {"pary"}
            productionBindings(287) = New String() {"item"}
            productionBindings(288) = New String() {"list", Nothing, "item"}
            ' Entry 289 has four slots: "attr" at 0, an unnamed slot 1, then "atype" and "id"
            ' adjacent at 2 and 3.
            productionBindings(289) = New String() {"attr", Nothing, "atype", "id"}
            productionBindings(290) = New String() {Nothing}
            productionBindings(291) = New String() {Nothing, "tgt", "attrs", Nothing, Nothing}
            ' Entry 292 binds "attrName" at slot 0 of two, with slot 1 unnamed.
            productionBindings(292) = New String() {"attrName", Nothing}
            productionBindings(293) = New String() {Nothing}
            productionBindings(294) = New String() {Nothing}
            productionBindings(295) = New String() {Nothing}
            productionBindings(296) = New String() {Nothing}
            productionBindings(297) = New String() {Nothing}
            productionBindings(298) = New String() {Nothing}
            productionBindings(299) = New String() {Nothing}
            ' Entry 300 spells slot 1 "mod", where the member entries from 348 onward that name
            ' slot 1 spell it "mods". Both spellings are in use, so code that matches by name must
            ' use each entry's exact spelling.
            productionBindings(300) = New String() {"attr", "mod", "ptype", "id"}
            productionBindings(301) = New String() {Nothing}
            productionBindings(302) = New String() {Nothing}
            ' Entry 303 binds "expr" and "args" at slots 0 and 1. Entry 304 has five slots with
            ' "t" at 1 and "args" at 3. Entries 444 and 445 also put "args" at slot 3 of five.
            productionBindings(303) = New String() {"expr", "args"}
            productionBindings(304) = New String() {Nothing, "t", Nothing, "args", Nothing}
            productionBindings(305) = New String() {"expr", Nothing}
            productionBindings(306) = New String() {"expr", Nothing}
            productionBindings(307) = New String() {"arg"}
            productionBindings(308) = New String() {"list", Nothing, "arg"}
            productionBindings(309) = New String() {Nothing}
            ' Entries 310 and 311 bind "r" at slot 1 of two. Entry 312 names its only slot "e",
            ' and entry 313 names only its middle slot, "argList".
            productionBindings(310) = New String() {Nothing, "r"}
            productionBindings(311) = New String() {Nothing, "r"}
            productionBindings(312) = New String() {"e"}
            productionBindings(313) = New String() {Nothing, "argList", Nothing}
            productionBindings(314) = New String() {Nothing}
            productionBindings(315) = New String() {Nothing}
            ' Entries 316 and 317 are equal one-slot arrays named "stringLit".
            productionBindings(316) = New String() {"stringLit"}
            productionBindings(317) = New String() {"stringLit"}
            productionBindings(318) = New String() {Nothing}
            productionBindings(319) = New String() {Nothing}
            ' The rule binds three named expressions in slots 0, 2 and 4, with unnamed parts in
            ' slots 1 and 3.
            productionBindings(320) = New String() {"exprc", Nothing, "exprt", Nothing, "exprf"}
            ' Entry 321 uses "exprl" and "exprr" at slots 0 and 2. The binary entries that follow
            ' use "l" and "r" at the same two positions.
            productionBindings(321) = New String() {"exprl", Nothing, "exprr"}
            productionBindings(322) = New String() {Nothing}
            ' Entries 323 to 335, 337 and 340 to 344 are three-slot arrays with "l" at 0 and "r"
            ' at 2. Entries 336 and 339 between them are single unnamed slots.
            productionBindings(323) = New String() {"l", Nothing, "r"}
            productionBindings(324) = New String() {"l", Nothing, "r"}
            productionBindings(325) = New String() {"l", Nothing, "r"}
            productionBindings(326) = New String() {"l", Nothing, "r"}
            productionBindings(327) = New String() {"l", Nothing, "r"}
            productionBindings(328) = New String() {"l", Nothing, "r"}
            productionBindings(329) = New String() {"l", Nothing, "r"}
            productionBindings(330) = New String() {"l", Nothing, "r"}
            productionBindings(331) = New String() {"l", Nothing, "r"}
            productionBindings(332) = New String() {"l", Nothing, "r"}
            productionBindings(333) = New String() {"l", Nothing, "r"}
            productionBindings(334) = New String() {"l", Nothing, "r"}
            productionBindings(335) = New String() {"l", Nothing, "r"}
            productionBindings(336) = New String() {Nothing}
            productionBindings(337) = New String() {"l", Nothing, "r"}
            ' This entry has four slots: "l" first, "r" last, and two unnamed parts between. The
            ' neighbouring binary rules have three slots, so "r" is slot 3 here and slot 2 in
            ' those rules.
            productionBindings(338) = New String() {"l", Nothing, Nothing, "r"}
            productionBindings(339) = New String() {Nothing}
            productionBindings(340) = New String() {"l", Nothing, "r"}
            productionBindings(341) = New String() {"l", Nothing, "r"}
            productionBindings(342) = New String() {"l", Nothing, "r"}
            productionBindings(343) = New String() {"l", Nothing, "r"}
            productionBindings(344) = New String() {"l", Nothing, "r"}
            ' Entry 345 names its only slot "expr". Entries 346 and 347 that follow name nothing.
            productionBindings(345) = New String() {"expr"}
            productionBindings(346) = New String() {Nothing}
            productionBindings(347) = New String() {Nothing}
            ' Slot 0 is named "attrib" in entries 348 and 349 but "attr" in entries 350 to 353 and
            ' in the later member rules. A lookup by name must use the exact spelling of each
            ' entry.
            productionBindings(348) = New String() {"attrib", "mods", "part", Nothing, "id", "tparams", "bse", "constr", "body", Nothing}
            ' Entry 349 has six slots and shares its first five values with entry 348. It ends
            ' with an unnamed slot 5, where entry 348 continues to ten slots with "tparams",
            ' "bse", "constr" and "body".
            productionBindings(349) = New String() {"attrib", "mods", "part", Nothing, "id", Nothing}
            ' Entries 350 and 351 have ten slots and differ only at slot 6: "ifaces" in entry 350,
            ' "ibase" in entry 351. Entry 348 has "bse" at slot 6 and "constr" at slot 7, where
            ' these two have "tcons".
            productionBindings(350) = New String() {"attr", "mods", "part", Nothing, "id", "tparams", "ifaces", "tcons", "body", Nothing}
            productionBindings(351) = New String() {"attr", "mods", "part", Nothing, "id", "tparams", "ibase", "tcons", "body", Nothing}
            ' At eleven slots, this is the longest entry in the table. The names sit at slots 0,
            ' 1, 3, 4, 5, 7 and 9.
            productionBindings(352) = New String() {"attr", "mods", Nothing, "rtype", "id", "tparams", Nothing, "fparams", Nothing, "tcons", Nothing}
            ' Entry 353 has seven slots, with "id" at 3 followed by "ebase" and "ebody" at 4 and
            ' 5. In entries 350 and 351 "id" is slot 4, one position later.
            productionBindings(353) = New String() {"attr", "mods", Nothing, "id", "ebase", "ebody", Nothing}
            productionBindings(354) = New String() {Nothing}
            productionBindings(355) = New String() {Nothing}
            productionBindings(356) = New String() {Nothing}
            productionBindings(357) = New String() {Nothing}
            productionBindings(358) = New String() {Nothing}
            productionBindings(359) = New String() {Nothing}
            productionBindings(360) = New String() {Nothing}
            productionBindings(361) = New String() {Nothing}
            productionBindings(362) = New String() {Nothing}
            productionBindings(363) = New String() {Nothing}
            productionBindings(364) = New String() {Nothing}
            productionBindings(365) = New String() {Nothing}
            productionBindings(366) = New String() {Nothing}
            productionBindings(367) = New String() {Nothing}
            productionBindings(368) = New String() {Nothing}
            productionBindings(369) = New String() {Nothing}
            productionBindings(370) = New String() {Nothing}
            ' Entry 371 binds "itype" at slot 1 of two. Entry 372 has four slots and names only
            ' slot 1, "decls".
            productionBindings(371) = New String() {Nothing, "itype"}
            productionBindings(372) = New String() {Nothing, "decls", Nothing, Nothing}
            productionBindings(373) = New String() {"item"}
            productionBindings(374) = New String() {"list", Nothing, "item"}
            ' Entries 375 and 401 both bind "attr" and "id" at slots 0 and 1. Entry 376 extends
            ' the same start to four slots, with "expr" at slot 3.
            productionBindings(375) = New String() {"attr", "id"}
            productionBindings(376) = New String() {"attr", "id", Nothing, "expr"}
            productionBindings(377) = New String() {Nothing}
            productionBindings(378) = New String() {Nothing}
            ' Entry 379 names only its middle slot, "tparams". Entries 380 and 381 then form the
            ' two-slot list pair that has no separator slot.
            productionBindings(379) = New String() {Nothing, "tparams", Nothing}
            productionBindings(380) = New String() {"item"}
            ' Unlike the other "list" and "item" rules, this one has only two slots. No unnamed
            ' part lies between the list and the new item, so "item" is slot 1 here, not slot 2.
            productionBindings(381) = New String() {"list", "item"}
            ' Entry 382 has four slots, with "id" at 1 and "tcons" at 3.
            productionBindings(382) = New String() {Nothing, "id", Nothing, "tcons"}
            ' Entries 383 to 388 hold the constraint names in different combinations. "ccons" is
            ' always slot 0 when present. "icons" is slot 0 in entry 386 and slot 2 in entries 387
            ' and 388. "ncons" is slot 2 in entry 386 and slot 4 in entry 388. Entry 385 names
            ' only "accessConstraint".
            productionBindings(383) = New String() {"ccons"}
            productionBindings(384) = New String() {"ncons"}
            productionBindings(385) = New String() {"accessConstraint"}
            productionBindings(386) = New String() {"icons", Nothing, "ncons"}
            productionBindings(387) = New String() {"ccons", Nothing, "icons"}
            productionBindings(388) = New String() {"ccons", Nothing, "icons", Nothing, "ncons"}
            productionBindings(389) = New String() {Nothing}
            productionBindings(390) = New String() {Nothing}
            productionBindings(391) = New String() {Nothing}
            ' Entry 392 has three slots and names none of them.
            productionBindings(392) = New String() {Nothing, Nothing, Nothing}
            ' Entry 393 names "am" alone. Entry 394 keeps "am" but moves it to slot 2 and puts
            ' "ac" at slot 0.
            productionBindings(393) = New String() {"am"}
            productionBindings(394) = New String() {"ac", Nothing, "am"}
            ' Entries 395 and 396 are another list pair, with "item" at slot 0 of one and at slot
            ' 2 of three.
            productionBindings(395) = New String() {"item"}
            productionBindings(396) = New String() {"list", Nothing, "item"}
            productionBindings(397) = New String() {Nothing}
            productionBindings(398) = New String() {Nothing}
            ' Entries 399 and 400 repeat the same list pair with the same names and positions.
            productionBindings(399) = New String() {"item"}
            productionBindings(400) = New String() {"list", Nothing, "item"}
            productionBindings(401) = New String() {"attr", "id"}
            ' Entry 402 names its only slot "p". Entry 403 binds "list" at slot 1 of two, and
            ' entry 404 binds "members" in the middle of three. Entries 419 and 420 repeat this
            ' pair of shapes.
            productionBindings(402) = New String() {"p"}
            productionBindings(403) = New String() {Nothing, "list"}
            productionBindings(404) = New String() {Nothing, "members", Nothing}
            productionBindings(405) = New String() {Nothing}
            productionBindings(406) = New String() {Nothing}
            productionBindings(407) = New String() {Nothing}
            productionBindings(408) = New String() {Nothing}
            ' Entry 409 is the ten-slot counterpart of entry 352 with one slot fewer at the front.
            ' "rtype", "id", "tparams", "fparams" and "tcons" sit at 2, 3, 4, 6 and 8 here, and at
            ' 3, 4, 5, 7 and 9 in entry 352.
            productionBindings(409) = New String() {"attr", "mods", "rtype", "id", "tparams", Nothing, "fparams", Nothing, "tcons", Nothing}
            ' Entry 410 binds "ptype" at 2, "id" at 3 and "decls" at 5. Entry 436 has the same
            ' seven-slot shape but names slot 3 "name" rather than "id".
            productionBindings(410) = New String() {"attr", "mods", "ptype", "id", Nothing, "decls", Nothing}
            ' Entry 411 has "etype" at slot 3 and "id" at slot 4. Entries 437 and 438 also keep
            ' "etype" at 3. Slot 4 is "decls" in entry 437 and "name" in entry 438, which puts its
            ' "decls" at slot 6.
            productionBindings(411) = New String() {"attr", "mods", Nothing, "etype", "id", Nothing}
            ' Entry 412 has ten slots, with "itype" at 2, "fparams" at 5 and "decls" at 8. Slots
            ' 3, 4, 6, 7 and 9 are unnamed.
            productionBindings(412) = New String() {"attr", "mods", "itype", Nothing, Nothing, "fparams", Nothing, Nothing, "decls", Nothing}
            ' Entries 413 and 414 are equal three-slot arrays with "attr" at slot 0 and two
            ' unnamed slots after it.
            productionBindings(413) = New String() {"attr", Nothing, Nothing}
            productionBindings(414) = New String() {"attr", Nothing, Nothing}
            ' Entries 415 and 416 carry the same names in opposite order. "gattr" is slot 0 here
            ' and slot 3 in entry 416, and "sattr" swaps the other way. Positions must not be
            ' assumed to match between the two rules.
            productionBindings(415) = New String() {"gattr", Nothing, Nothing, "sattr", Nothing, Nothing}
            productionBindings(416) = New String() {"sattr", Nothing, Nothing, "gattr", Nothing, Nothing}
            ' Entries 417 and 418 form another list pair using "item" at slot 0 and slot 2.
            productionBindings(417) = New String() {"item"}
            productionBindings(418) = New String() {"list", Nothing, "item"}
            productionBindings(419) = New String() {Nothing, "list"}
            productionBindings(420) = New String() {Nothing, "members", Nothing}
            productionBindings(421) = New String() {Nothing}
            productionBindings(422) = New String() {Nothing}
            productionBindings(423) = New String() {Nothing}
            productionBindings(424) = New String() {Nothing}
            productionBindings(425) = New String() {Nothing}
            productionBindings(426) = New String() {Nothing}
            productionBindings(427) = New String() {Nothing}
            productionBindings(428) = New String() {Nothing}
            productionBindings(429) = New String() {Nothing}
            ' "decls" is slot 4 in entry 430, after the unnamed slot 2 and "ctype" at 3. It is
            ' slot 3 in entry 431, where "ftype" is slot 2.
            productionBindings(430) = New String() {"attr", "mods", Nothing, "ctype", "decls", Nothing}
            productionBindings(431) = New String() {"attr", "mods", "ftype", "decls", Nothing}
            productionBindings(432) = New String() {Nothing, Nothing}
            ' Entries 433 and 434 both bind "header" at slot 0. Slot 1 is "body" in entry 433 and
            ' unnamed in entry 434.
            productionBindings(433) = New String() {"header", "body"}
            productionBindings(434) = New String() {"header", Nothing}
            ' Entries 435 and 440 are equal four-slot arrays whose four slots are all named:
            ' "attr", "mods", "decl" and "body".
            productionBindings(435) = New String() {"attr", "mods", "decl", "body"}
            productionBindings(436) = New String() {"attr", "mods", "ptype", "name", Nothing, "decls", Nothing}
            productionBindings(437) = New String() {"attr", "mods", Nothing, "etype", "decls", Nothing}
            productionBindings(438) = New String() {"attr", "mods", Nothing, "etype", "name", Nothing, "decls", Nothing}
            ' Entry 439 binds "idecl" at slot 2 and "adecls" at slot 4 of six. Slots 3 and 5 are
            ' unnamed.
            productionBindings(439) = New String() {"attr", "mods", "idecl", Nothing, "adecls", Nothing}
            productionBindings(440) = New String() {"attr", "mods", "decl", "body"}
            ' Entry 441 has five slots, with "id" at 0, "fparams" at 2 and "init" at 4.
            productionBindings(441) = New String() {"id", Nothing, "fparams", Nothing, "init"}
            productionBindings(442) = New String() {Nothing}
            productionBindings(443) = New String() {Nothing}
            productionBindings(444) = New String() {Nothing, Nothing, Nothing, "args", Nothing}
            productionBindings(445) = New String() {Nothing, Nothing, Nothing, "args", Nothing}
            ' Entries 446 and 447 both start with "itype" and end with an unnamed slot. "fparams"
            ' is slot 3 in the five-slot entry 446 and slot 5 in the seven-slot entry 447, where
            ' "prefix" takes slot 1.
            productionBindings(446) = New String() {"itype", Nothing, Nothing, "fparams", Nothing}
            ' Entries 471 and 472 have the same seven slots and names. Entry 473 keeps "ptype" and
            ' "id" at slots 4 and 5 but binds "rtype" and "op" where these two leave slots 0 and 1
            ' unnamed.
            productionBindings(447) = New String() {"itype", "prefix", Nothing, Nothing, Nothing, "fparams", Nothing}
            ' Entry 448 names only "gdecl". Entry 450 names only "sdecl", and entries 449 and 451
            ' name both.
            productionBindings(448) = New String() {"gdecl"}
            ' Entries 449 and 451 bind the same two names in opposite order. "gdecl" is slot 0 in
            ' entry 449 and slot 1 in entry 451. Entries 448 and 450 each bind only one of the
            ' two.
            productionBindings(449) = New String() {"gdecl", "sdecl"}
            productionBindings(450) = New String() {"sdecl"}
            productionBindings(451) = New String() {"sdecl", "gdecl"}
            ' Entries 452 and 453 are equal four-slot arrays with "attr", "mods", an unnamed slot
            ' 2 and "body" at slot 3.
            productionBindings(452) = New String() {"attr", "mods", Nothing, "body"}
            productionBindings(453) = New String() {"attr", "mods", Nothing, "body"}
            productionBindings(454) = New String() {Nothing}
            productionBindings(455) = New String() {Nothing}
            ' Entries 456 and 457 are one more list pair, with "item" at slot 0 and at slot 2.
            productionBindings(456) = New String() {"item"}
            productionBindings(457) = New String() {"list", Nothing, "item"}
            productionBindings(458) = New String() {"id"}
            productionBindings(459) = New String() {"prefix", Nothing, "id"}
            ' Entries 460 and 461 also swap their two names, so "adecl" is slot 0 here and slot 1
            ' in entry 461.
            productionBindings(460) = New String() {"adecl", "rdecl"}
            productionBindings(461) = New String() {"rdecl", "adecl"}
            ' Entries 462 and 463 are equal three-slot arrays, with "attr" at 0 and "block" at 2.
            productionBindings(462) = New String() {"attr", Nothing, "block"}
            productionBindings(463) = New String() {"attr", Nothing, "block"}
            ' Entries 464 and 465 repeat entries 235 and 236: "id" alone, then "id" with "init" at
            ' slot 2.
            productionBindings(464) = New String() {"id"}
            productionBindings(465) = New String() {"id", Nothing, "init"}
            productionBindings(466) = New String() {Nothing}
            productionBindings(467) = New String() {Nothing}
            productionBindings(468) = New String() {Nothing}
            productionBindings(469) = New String() {Nothing}
            ' This entry binds the operands in two name pairs, "leftType" with "lid" in slots 4
            ' and 5, and "rightType" with "rid" in slots 7 and 8. Slot 2 is "op".
            productionBindings(470) = New String() {"rtype", Nothing, "op", Nothing, "leftType", "lid", Nothing, "rightType", "rid", Nothing}
            ' Entries 471 and 472 are equal seven-slot arrays with "ctype" at 2, "ptype" at 4 and
            ' "id" at 5. Entry 473 keeps "ptype" and "id" at 4 and 5 but names slot 0 "rtype" and
            ' slot 2 "op". Entry 470 also has "op" at slot 2.
            productionBindings(471) = New String() {Nothing, Nothing, "ctype", Nothing, "ptype", "id", Nothing}
            productionBindings(472) = New String() {Nothing, Nothing, "ctype", Nothing, "ptype", "id", Nothing}
            productionBindings(473) = New String() {"rtype", Nothing, "op", Nothing, "ptype", "id", Nothing}
            productionBindings(474) = New String() {Nothing}
            productionBindings(475) = New String() {Nothing}
            productionBindings(476) = New String() {Nothing}
            productionBindings(477) = New String() {Nothing}
            productionBindings(478) = New String() {Nothing}
            productionBindings(479) = New String() {Nothing}
            productionBindings(480) = New String() {Nothing}
            productionBindings(481) = New String() {Nothing}
            productionBindings(482) = New String() {Nothing}
            productionBindings(483) = New String() {Nothing}
            productionBindings(484) = New String() {Nothing}
            productionBindings(485) = New String() {Nothing}
            productionBindings(486) = New String() {Nothing}
            productionBindings(487) = New String() {Nothing}
            productionBindings(488) = New String() {Nothing}
            ' Entry 489 has two slots and names neither. The entries around it are single unnamed
            ' slots.
            productionBindings(489) = New String() {Nothing, Nothing}
            productionBindings(490) = New String() {Nothing}
            productionBindings(491) = New String() {Nothing}
            productionBindings(492) = New String() {Nothing}
            productionBindings(493) = New String() {Nothing}
            productionBindings(494) = New String() {Nothing}
            productionBindings(495) = New String() {Nothing}
            ' Entries 496 to 498 share their first five slots. They then differ: entry 496 ends
            ' with "tcons" in slot 8, entry 497 has only seven slots, and entry 498 ends with an
            ' unnamed slot 8.
            productionBindings(496) = New String() {"attr", "mods", "rtype", "name", "tparams", Nothing, "fparams", Nothing, "tcons"}
            productionBindings(497) = New String() {"attr", "mods", "rtype", "name", "tparams", Nothing, Nothing}
            productionBindings(498) = New String() {"attr", "mods", "rtype", "name", "tparams", Nothing, "fparams", Nothing, Nothing}
            productionBindings(499) = New String() {Nothing}
            productionBindings(500) = New String() {Nothing}
            ' Entry 501 binds "list" at slot 1 of two. Entries 502 and 503 are equal three-slot
            ' arrays with "decls" in the middle.
            productionBindings(501) = New String() {Nothing, "list"}
            productionBindings(502) = New String() {Nothing, "decls", Nothing}
            productionBindings(503) = New String() {Nothing, "decls", Nothing}
            productionBindings(504) = New String() {Nothing}
            productionBindings(505) = New String() {Nothing}
            ' From here to entry 620 every entry is a zero-length array rather than Nothing.
            ' Reading any of these indices gives an array with Length 0 and no names, and a reader
            ' needs no null check. Setting one of them to Nothing would change that.
            productionBindings(506) = New String() {Nothing}
            ' Entries 506 to 513 are one-slot arrays that each hold Nothing, so each has Length 1.
            ' The zero-length arrays begin only at entry 530.
            productionBindings(507) = New String() {Nothing}
            productionBindings(508) = New String() {Nothing}
            productionBindings(509) = New String() {Nothing}
            productionBindings(510) = New String() {Nothing}
            productionBindings(511) = New String() {Nothing}
            productionBindings(512) = New String() {Nothing}
            productionBindings(513) = New String() {Nothing}
            ' Entry 514 has seven slots, with "attrs" at 0, "id" at 3 and "body" at 6. Its slot 0
            ' is spelled "attrs", not "attr".
            productionBindings(514) = New String() {"attrs", Nothing, Nothing, "id", Nothing, Nothing, "body"}
            productionBindings(515) = New String() {"item"}
            productionBindings(516) = New String() {"list", Nothing, "item"}
            ' Entries 517 and 518 are equal one-slot arrays named "name".
            productionBindings(517) = New String() {"name"}
            productionBindings(518) = New String() {"name"}
            ' Entry 519 binds "usings" and "decls" at slots 1 and 2. In entry 2 the same names are
            ' slots 0 and 1, one position earlier.
            productionBindings(519) = New String() {Nothing, "usings", "decls", Nothing}
            ' This entry is the only one of entries 519 to 521 that binds a fifth slot, "cb". The
            ' other two stop at four slots, and entry 519 leaves slot 0 unnamed where this rule
            ' binds "ob".
            productionBindings(520) = New String() {"ob", "usings", "decls", Nothing, "cb"}
            ' Entry 521 has the same four slots as entry 519 except that slot 0 is named "ob".
            productionBindings(521) = New String() {"ob", "usings", "decls", Nothing}
            ' Entries 522 and 523 are the "name" form of the prefix pattern: "name" alone, then
            ' "prefix" at slot 0 and "name" at slot 2.
            productionBindings(522) = New String() {"name"}
            productionBindings(523) = New String() {"prefix", Nothing, "name"}
            productionBindings(524) = New String() {"lit"}
            productionBindings(525) = New String() {"lit"}
            ' Entry 526 names its middle slot "name". Entry 527 binds "id" at 1 and "typeRef" at 3
            ' of five, and entries 528 and 529 name "typeRef" alone.
            productionBindings(526) = New String() {Nothing, "name", Nothing}
            productionBindings(527) = New String() {Nothing, "id", Nothing, "typeRef", Nothing}
            productionBindings(528) = New String() {"typeRef"}
            productionBindings(529) = New String() {"typeRef"}
            ' Entries 530 to 620 are ninety-one arrays with no slots at all. Each has Length 0, so
            ' a loop over the slots of one of them runs zero times, and any indexed read throws
            ' IndexOutOfRangeException.
            productionBindings(530) = New String() {}
            productionBindings(531) = New String() {}
            productionBindings(532) = New String() {}
            productionBindings(533) = New String() {}
            productionBindings(534) = New String() {}
            productionBindings(535) = New String() {}
            productionBindings(536) = New String() {}
            productionBindings(537) = New String() {}
            productionBindings(538) = New String() {}
            productionBindings(539) = New String() {}
            productionBindings(540) = New String() {}
            productionBindings(541) = New String() {}
            productionBindings(542) = New String() {}
            productionBindings(543) = New String() {}
            productionBindings(544) = New String() {}
            productionBindings(545) = New String() {}
            productionBindings(546) = New String() {}
            productionBindings(547) = New String() {}
            productionBindings(548) = New String() {}
            productionBindings(549) = New String() {}
            productionBindings(550) = New String() {}
            productionBindings(551) = New String() {}
            productionBindings(552) = New String() {}
            productionBindings(553) = New String() {}
            productionBindings(554) = New String() {}
            productionBindings(555) = New String() {}
            productionBindings(556) = New String() {}
            productionBindings(557) = New String() {}
            productionBindings(558) = New String() {}
            productionBindings(559) = New String() {}
            productionBindings(560) = New String() {}
            productionBindings(561) = New String() {}
            productionBindings(562) = New String() {}
            productionBindings(563) = New String() {}
            productionBindings(564) = New String() {}
            productionBindings(565) = New String() {}
            productionBindings(566) = New String() {}
            productionBindings(567) = New String() {}
            productionBindings(568) = New String() {}
            productionBindings(569) = New String() {}
            productionBindings(570) = New String() {}
            productionBindings(571) = New String() {}
            productionBindings(572) = New String() {}
            productionBindings(573) = New String() {}
            productionBindings(574) = New String() {}
            productionBindings(575) = New String() {}
            productionBindings(576) = New String() {}
            productionBindings(577) = New String() {}
            productionBindings(578) = New String() {}
            productionBindings(579) = New String() {}
            productionBindings(580) = New String() {}
            productionBindings(581) = New String() {}
            productionBindings(582) = New String() {}
            productionBindings(583) = New String() {}
            productionBindings(584) = New String() {}
            productionBindings(585) = New String() {}
            productionBindings(586) = New String() {}
            productionBindings(587) = New String() {}
            productionBindings(588) = New String() {}
            productionBindings(589) = New String() {}
            productionBindings(590) = New String() {}
            productionBindings(591) = New String() {}
            productionBindings(592) = New String() {}
            productionBindings(593) = New String() {}
            productionBindings(594) = New String() {}
            productionBindings(595) = New String() {}
            productionBindings(596) = New String() {}
            productionBindings(597) = New String() {}
            productionBindings(598) = New String() {}
            productionBindings(599) = New String() {}
            productionBindings(600) = New String() {}
            productionBindings(601) = New String() {}
            productionBindings(602) = New String() {}
            productionBindings(603) = New String() {}
            productionBindings(604) = New String() {}
            productionBindings(605) = New String() {}
            productionBindings(606) = New String() {}
            productionBindings(607) = New String() {}
            productionBindings(608) = New String() {}
            productionBindings(609) = New String() {}
            productionBindings(610) = New String() {}
            productionBindings(611) = New String() {}
            productionBindings(612) = New String() {}
            productionBindings(613) = New String() {}
            productionBindings(614) = New String() {}
            productionBindings(615) = New String() {}
            productionBindings(616) = New String() {}
            productionBindings(617) = New String() {}
            productionBindings(618) = New String() {}
            productionBindings(619) = New String() {}
            ' Index 620 is the array's upper bound and the last index assigned. Adding an entry
            ' after it requires raising the bound in the New String(620)() allocation.
            productionBindings(620) = New String() {}
        End Sub
	End Class
End Namespace
