Option Explicit On
Option Strict On
''' <summary>
''' Although it inherits List(Of Country), the constructor adds its entries to the shared list
''' behind CountryList, not to the new instance. The instance's own items are left untouched by New,
''' and the country entries are reached through CountryList.
''' </summary>
Public Class Countries
    Inherits List(Of Country)
    ''' <summary>
    ''' This list is shared by every Countries instance and every CountryList caller. It holds
    ''' Nothing until the first construction or the first assignment through CountryList.
    ''' </summary>
    Private Shared _CountryList As List(Of Country)

    ''' <summary>
    ''' Constructing a Countries is the only path in this class that fills the shared list. While
    ''' the list keeps its entries, every construction after the first does only the two checks
    ''' below.
    ''' </summary>
    Public Sub New()
        ' Nothing here covers two cases: the first construction, and a CountryList that was set to
        ' Nothing. Either way a new empty list is made and then filled below.
        If _CountryList Is Nothing Then
            ' Creating the list before the Count test means that test never meets Nothing. The
            ' list goes only into the shared field. The inherited list of the object being built
            ' is not touched, so that object's own Count is still 0 after New returns.
            _CountryList = New List(Of Country)
        End If
        ' The fill runs only while the shared list holds no entries, not on every construction. A
        ' list assigned through CountryList that already has entries is kept as it is and never
        ' topped up. An empty list assigned that way is filled in place, so the caller's own list
        ' object receives all 238 entries. If CDS throws partway through, the entries already
        ' added stay in the list. Count is then above zero, so later constructions leave that
        ' partial list alone.
        If _CountryList.Count = 0 Then
            ' Each row reads Name from one CDS key and ReversName from the key five higher. For
            ' example, code 1 reads 5268 and 5273, and code 238 reads 11448 and 11453. Codes run
            ' from 1 to 238 in order with no gaps, so after a fill into an empty list the entry
            ' with code n sits at index n - 1. Code is text made by CStr, so comparing or sorting
            ' codes as strings puts "10" before "2".
            _CountryList.Add(New Country With {.Code = CStr(1), .Name = CDS(5268), .ReversName = CDS(5273)})
            ' Code 2 reads 5288 and 5293, which is 20 keys above code 1, while the next row steps
            ' 46 to 5334. Because the steps are uneven, no key can be worked out from its code, so
            ' each row has to state its own pair of keys.
            _CountryList.Add(New Country With {.Code = CStr(2), .Name = CDS(5288), .ReversName = CDS(5293)})
            _CountryList.Add(New Country With {.Code = CStr(3), .Name = CDS(5334), .ReversName = CDS(5339)})
            _CountryList.Add(New Country With {.Code = CStr(4), .Name = CDS(5362), .ReversName = CDS(5367)})
            ' Code 5 reads 5406 and 5411. After a fill into an empty list it is the fifth entry,
            ' at index 4. When a list that already had entries was assigned through CountryList,
            ' none of these rows run, so no index or code rule set here applies to that list.
            _CountryList.Add(New Country With {.Code = CStr(5), .Name = CDS(5406), .ReversName = CDS(5411)})
            _CountryList.Add(New Country With {.Code = CStr(6), .Name = CDS(5428), .ReversName = CDS(5433)})
            _CountryList.Add(New Country With {.Code = CStr(7), .Name = CDS(5448), .ReversName = CDS(5453)})
            _CountryList.Add(New Country With {.Code = CStr(8), .Name = CDS(5468), .ReversName = CDS(5473)})
            _CountryList.Add(New Country With {.Code = CStr(9), .Name = CDS(5514), .ReversName = CDS(5519)})
            ' Code 10 is the first code with two characters. Code keeps it as the text "10", while
            ' Id returns the integer 10. Ordering by Id therefore gives numeric order where
            ' ordering by Code would not.
            _CountryList.Add(New Country With {.Code = CStr(10), .Name = CDS(5532), .ReversName = CDS(5537)})
            _CountryList.Add(New Country With {.Code = CStr(11), .Name = CDS(5558), .ReversName = CDS(5563)})
            _CountryList.Add(New Country With {.Code = CStr(12), .Name = CDS(5582), .ReversName = CDS(5587)})
            _CountryList.Add(New Country With {.Code = CStr(13), .Name = CDS(5616), .ReversName = CDS(5621)})
            _CountryList.Add(New Country With {.Code = CStr(14), .Name = CDS(5636), .ReversName = CDS(5641)})
            _CountryList.Add(New Country With {.Code = CStr(15), .Name = CDS(5660), .ReversName = CDS(5665)})
            _CountryList.Add(New Country With {.Code = CStr(16), .Name = CDS(5676), .ReversName = CDS(5681)})
            _CountryList.Add(New Country With {.Code = CStr(17), .Name = CDS(5702), .ReversName = CDS(5707)})
            _CountryList.Add(New Country With {.Code = CStr(18), .Name = CDS(5752), .ReversName = CDS(5757)})
            _CountryList.Add(New Country With {.Code = CStr(19), .Name = CDS(5774), .ReversName = CDS(5779)})
            ' Code 20 reads 5800 and 5805. Name keys rise with every row, from 5268 at code 1 to
            ' 11448 at code 238, and code 175 is the one row where the key goes back down.
            _CountryList.Add(New Country With {.Code = CStr(20), .Name = CDS(5800), .ReversName = CDS(5805)})
            _CountryList.Add(New Country With {.Code = CStr(21), .Name = CDS(5820), .ReversName = CDS(5825)})
            _CountryList.Add(New Country With {.Code = CStr(22), .Name = CDS(5850), .ReversName = CDS(5855)})
            _CountryList.Add(New Country With {.Code = CStr(23), .Name = CDS(5872), .ReversName = CDS(5877)})
            _CountryList.Add(New Country With {.Code = CStr(24), .Name = CDS(5892), .ReversName = CDS(5897)})
            _CountryList.Add(New Country With {.Code = CStr(25), .Name = CDS(5912), .ReversName = CDS(5917)})
            _CountryList.Add(New Country With {.Code = CStr(26), .Name = CDS(5928), .ReversName = CDS(5933)})
            _CountryList.Add(New Country With {.Code = CStr(27), .Name = CDS(5948), .ReversName = CDS(5953)})
            _CountryList.Add(New Country With {.Code = CStr(28), .Name = CDS(5966), .ReversName = CDS(5971)})
            _CountryList.Add(New Country With {.Code = CStr(29), .Name = CDS(5986), .ReversName = CDS(5991)})
            ' Code 30 reads 6004 and 6009. Each Add appends a new Country object, so the list ends
            ' up holding 238 separate objects, including one for code 175 even though its keys
            ' repeat those of code 99.
            _CountryList.Add(New Country With {.Code = CStr(30), .Name = CDS(6004), .ReversName = CDS(6009)})
            _CountryList.Add(New Country With {.Code = CStr(31), .Name = CDS(6034), .ReversName = CDS(6039)})
            _CountryList.Add(New Country With {.Code = CStr(32), .Name = CDS(6052), .ReversName = CDS(6057)})
            _CountryList.Add(New Country With {.Code = CStr(33), .Name = CDS(6084), .ReversName = CDS(6089)})
            _CountryList.Add(New Country With {.Code = CStr(34), .Name = CDS(6106), .ReversName = CDS(6111)})
            _CountryList.Add(New Country With {.Code = CStr(35), .Name = CDS(6126), .ReversName = CDS(6131)})
            _CountryList.Add(New Country With {.Code = CStr(36), .Name = CDS(6144), .ReversName = CDS(6149)})
            _CountryList.Add(New Country With {.Code = CStr(37), .Name = CDS(6162), .ReversName = CDS(6167)})
            _CountryList.Add(New Country With {.Code = CStr(38), .Name = CDS(6214), .ReversName = CDS(6219)})
            _CountryList.Add(New Country With {.Code = CStr(39), .Name = CDS(6242), .ReversName = CDS(6247)})
            _CountryList.Add(New Country With {.Code = CStr(40), .Name = CDS(6296), .ReversName = CDS(6301)})
            _CountryList.Add(New Country With {.Code = CStr(41), .Name = CDS(6312), .ReversName = CDS(6317)})
            _CountryList.Add(New Country With {.Code = CStr(42), .Name = CDS(6340), .ReversName = CDS(6345)})
            _CountryList.Add(New Country With {.Code = CStr(43), .Name = CDS(6374), .ReversName = CDS(6379)})
            _CountryList.Add(New Country With {.Code = CStr(44), .Name = CDS(6404), .ReversName = CDS(6409)})
            _CountryList.Add(New Country With {.Code = CStr(45), .Name = CDS(6420), .ReversName = CDS(6425)})
            _CountryList.Add(New Country With {.Code = CStr(46), .Name = CDS(6442), .ReversName = CDS(6447)})
            _CountryList.Add(New Country With {.Code = CStr(47), .Name = CDS(6458), .ReversName = CDS(6463)})
            _CountryList.Add(New Country With {.Code = CStr(48), .Name = CDS(6480), .ReversName = CDS(6485)})
            _CountryList.Add(New Country With {.Code = CStr(49), .Name = CDS(6506), .ReversName = CDS(6511)})
            ' Code 50 sits at index 49 after a fill and reads 6554 and 6559. The step from code
            ' 49's 6506 is 48, more than three times the step of 14 to code 51's 6568, so the gaps
            ' follow no fixed stride.
            _CountryList.Add(New Country With {.Code = CStr(50), .Name = CDS(6554), .ReversName = CDS(6559)})
            _CountryList.Add(New Country With {.Code = CStr(51), .Name = CDS(6568), .ReversName = CDS(6573)})
            _CountryList.Add(New Country With {.Code = CStr(52), .Name = CDS(6594), .ReversName = CDS(6599)})
            _CountryList.Add(New Country With {.Code = CStr(53), .Name = CDS(6632), .ReversName = CDS(6637)})
            _CountryList.Add(New Country With {.Code = CStr(54), .Name = CDS(6650), .ReversName = CDS(6655)})
            _CountryList.Add(New Country With {.Code = CStr(55), .Name = CDS(6684), .ReversName = CDS(6689)})
            _CountryList.Add(New Country With {.Code = CStr(56), .Name = CDS(6704), .ReversName = CDS(6709)})
            _CountryList.Add(New Country With {.Code = CStr(57), .Name = CDS(6726), .ReversName = CDS(6731)})
            _CountryList.Add(New Country With {.Code = CStr(58), .Name = CDS(6746), .ReversName = CDS(6751)})
            _CountryList.Add(New Country With {.Code = CStr(59), .Name = CDS(6768), .ReversName = CDS(6773)})
            ' Code 60 reads 6810 and 6815. All 476 CDS calls in these rows, two for each of the
            ' 238 codes, run inside the one construction that finds the list empty.
            _CountryList.Add(New Country With {.Code = CStr(60), .Name = CDS(6810), .ReversName = CDS(6815)})
            _CountryList.Add(New Country With {.Code = CStr(61), .Name = CDS(6830), .ReversName = CDS(6835)})
            _CountryList.Add(New Country With {.Code = CStr(62), .Name = CDS(6850), .ReversName = CDS(6855)})
            _CountryList.Add(New Country With {.Code = CStr(63), .Name = CDS(6870), .ReversName = CDS(6875)})
            _CountryList.Add(New Country With {.Code = CStr(64), .Name = CDS(6886), .ReversName = CDS(6891)})
            _CountryList.Add(New Country With {.Code = CStr(65), .Name = CDS(6906), .ReversName = CDS(6911)})
            _CountryList.Add(New Country With {.Code = CStr(66), .Name = CDS(6922), .ReversName = CDS(6927)})
            _CountryList.Add(New Country With {.Code = CStr(67), .Name = CDS(6944), .ReversName = CDS(6949)})
            _CountryList.Add(New Country With {.Code = CStr(68), .Name = CDS(6964), .ReversName = CDS(6969)})
            _CountryList.Add(New Country With {.Code = CStr(69), .Name = CDS(6994), .ReversName = CDS(6999)})
            ' Code 70 jumps 72 keys, from code 69's 6994 to 7066. The constructor reads only the
            ' keys named in each row, so the keys that fall inside such a gap are never passed to
            ' CDS here.
            _CountryList.Add(New Country With {.Code = CStr(70), .Name = CDS(7066), .ReversName = CDS(7071)})
            _CountryList.Add(New Country With {.Code = CStr(71), .Name = CDS(7092), .ReversName = CDS(7097)})
            _CountryList.Add(New Country With {.Code = CStr(72), .Name = CDS(7124), .ReversName = CDS(7129)})
            _CountryList.Add(New Country With {.Code = CStr(73), .Name = CDS(7142), .ReversName = CDS(7147)})
            _CountryList.Add(New Country With {.Code = CStr(74), .Name = CDS(7158), .ReversName = CDS(7163)})
            _CountryList.Add(New Country With {.Code = CStr(75), .Name = CDS(7192), .ReversName = CDS(7197)})
            _CountryList.Add(New Country With {.Code = CStr(76), .Name = CDS(7212), .ReversName = CDS(7217)})
            _CountryList.Add(New Country With {.Code = CStr(77), .Name = CDS(7232), .ReversName = CDS(7237)})
            _CountryList.Add(New Country With {.Code = CStr(78), .Name = CDS(7264), .ReversName = CDS(7269)})
            _CountryList.Add(New Country With {.Code = CStr(79), .Name = CDS(7280), .ReversName = CDS(7285)})
            _CountryList.Add(New Country With {.Code = CStr(80), .Name = CDS(7304), .ReversName = CDS(7309)})
            _CountryList.Add(New Country With {.Code = CStr(81), .Name = CDS(7328), .ReversName = CDS(7333)})
            _CountryList.Add(New Country With {.Code = CStr(82), .Name = CDS(7356), .ReversName = CDS(7361)})
            _CountryList.Add(New Country With {.Code = CStr(83), .Name = CDS(7374), .ReversName = CDS(7379)})
            _CountryList.Add(New Country With {.Code = CStr(84), .Name = CDS(7400), .ReversName = CDS(7405)})
            _CountryList.Add(New Country With {.Code = CStr(85), .Name = CDS(7440), .ReversName = CDS(7445)})
            _CountryList.Add(New Country With {.Code = CStr(86), .Name = CDS(7458), .ReversName = CDS(7463)})
            ' Code 87 steps 94 keys, from 7458 to 7552. Even a step this wide needs no special
            ' handling, because each row reads its two keys on its own and no row depends on the
            ' key of the row before it.
            _CountryList.Add(New Country With {.Code = CStr(87), .Name = CDS(7552), .ReversName = CDS(7557)})
            _CountryList.Add(New Country With {.Code = CStr(88), .Name = CDS(7576), .ReversName = CDS(7581)})
            _CountryList.Add(New Country With {.Code = CStr(89), .Name = CDS(7590), .ReversName = CDS(7595)})
            _CountryList.Add(New Country With {.Code = CStr(90), .Name = CDS(7622), .ReversName = CDS(7627)})
            _CountryList.Add(New Country With {.Code = CStr(91), .Name = CDS(7640), .ReversName = CDS(7645)})
            _CountryList.Add(New Country With {.Code = CStr(92), .Name = CDS(7672), .ReversName = CDS(7677)})
            _CountryList.Add(New Country With {.Code = CStr(93), .Name = CDS(7744), .ReversName = CDS(7749)})
            _CountryList.Add(New Country With {.Code = CStr(94), .Name = CDS(7766), .ReversName = CDS(7771)})
            _CountryList.Add(New Country With {.Code = CStr(95), .Name = CDS(7786), .ReversName = CDS(7791)})
            _CountryList.Add(New Country With {.Code = CStr(96), .Name = CDS(7802), .ReversName = CDS(7807)})
            _CountryList.Add(New Country With {.Code = CStr(97), .Name = CDS(7822), .ReversName = CDS(7827)})
            _CountryList.Add(New Country With {.Code = CStr(98), .Name = CDS(7846), .ReversName = CDS(7851)})
            ' Code 99 reads 7866 and 7871, the same pair that code 175 reads again further down.
            ' The two rows name their keys separately, so changing the keys on this row alone
            ' would leave code 175 with the old pair and the two rows would no longer match.
            _CountryList.Add(New Country With {.Code = CStr(99), .Name = CDS(7866), .ReversName = CDS(7871)})
            ' Code 100 is the first code with three characters. As text, "100" sorts before both
            ' "11" and "99", so a list ordered by Code places this entry among the codes that
            ' start with 1, far from code 99.
            _CountryList.Add(New Country With {.Code = CStr(100), .Name = CDS(7914), .ReversName = CDS(7919)})
            _CountryList.Add(New Country With {.Code = CStr(101), .Name = CDS(7930), .ReversName = CDS(7935)})
            ' Codes 102, 103 and 104 read 7996, 8010 and 8024, only 14 keys apart. Even here each
            ' row's ReversName key, five above its Name key, stays below the next row's Name key,
            ' so the key pairs of these neighbouring rows do not overlap.
            _CountryList.Add(New Country With {.Code = CStr(102), .Name = CDS(7996), .ReversName = CDS(8001)})
            _CountryList.Add(New Country With {.Code = CStr(103), .Name = CDS(8010), .ReversName = CDS(8015)})
            _CountryList.Add(New Country With {.Code = CStr(104), .Name = CDS(8024), .ReversName = CDS(8029)})
            _CountryList.Add(New Country With {.Code = CStr(105), .Name = CDS(8044), .ReversName = CDS(8049)})
            _CountryList.Add(New Country With {.Code = CStr(106), .Name = CDS(8060), .ReversName = CDS(8065)})
            _CountryList.Add(New Country With {.Code = CStr(107), .Name = CDS(8080), .ReversName = CDS(8085)})
            _CountryList.Add(New Country With {.Code = CStr(108), .Name = CDS(8098), .ReversName = CDS(8103)})
            _CountryList.Add(New Country With {.Code = CStr(109), .Name = CDS(8114), .ReversName = CDS(8119)})
            _CountryList.Add(New Country With {.Code = CStr(110), .Name = CDS(8130), .ReversName = CDS(8135)})
            _CountryList.Add(New Country With {.Code = CStr(111), .Name = CDS(8156), .ReversName = CDS(8161)})
            _CountryList.Add(New Country With {.Code = CStr(112), .Name = CDS(8178), .ReversName = CDS(8183)})
            _CountryList.Add(New Country With {.Code = CStr(113), .Name = CDS(8200), .ReversName = CDS(8205)})
            _CountryList.Add(New Country With {.Code = CStr(114), .Name = CDS(8220), .ReversName = CDS(8225)})
            _CountryList.Add(New Country With {.Code = CStr(115), .Name = CDS(8268), .ReversName = CDS(8273)})
            _CountryList.Add(New Country With {.Code = CStr(116), .Name = CDS(8296), .ReversName = CDS(8301)})
            _CountryList.Add(New Country With {.Code = CStr(117), .Name = CDS(8312), .ReversName = CDS(8317)})
            _CountryList.Add(New Country With {.Code = CStr(118), .Name = CDS(8330), .ReversName = CDS(8335)})
            _CountryList.Add(New Country With {.Code = CStr(119), .Name = CDS(8364), .ReversName = CDS(8369)})
            ' Code 120 reads 8390 and 8395. Within a row, Name is read before ReversName, and the
            ' Add runs only after both reads. A CDS failure on the ReversName key therefore leaves
            ' this row out, while all the rows added earlier stay in the list.
            _CountryList.Add(New Country With {.Code = CStr(120), .Name = CDS(8390), .ReversName = CDS(8395)})
            _CountryList.Add(New Country With {.Code = CStr(121), .Name = CDS(8404), .ReversName = CDS(8409)})
            _CountryList.Add(New Country With {.Code = CStr(122), .Name = CDS(8424), .ReversName = CDS(8429)})
            _CountryList.Add(New Country With {.Code = CStr(123), .Name = CDS(8452), .ReversName = CDS(8457)})
            _CountryList.Add(New Country With {.Code = CStr(124), .Name = CDS(8484), .ReversName = CDS(8489)})
            _CountryList.Add(New Country With {.Code = CStr(125), .Name = CDS(8508), .ReversName = CDS(8513)})
            _CountryList.Add(New Country With {.Code = CStr(126), .Name = CDS(8528), .ReversName = CDS(8533)})
            _CountryList.Add(New Country With {.Code = CStr(127), .Name = CDS(8548), .ReversName = CDS(8553)})
            _CountryList.Add(New Country With {.Code = CStr(128), .Name = CDS(8572), .ReversName = CDS(8577)})
            _CountryList.Add(New Country With {.Code = CStr(129), .Name = CDS(8598), .ReversName = CDS(8603)})
            _CountryList.Add(New Country With {.Code = CStr(130), .Name = CDS(8616), .ReversName = CDS(8621)})
            _CountryList.Add(New Country With {.Code = CStr(131), .Name = CDS(8632), .ReversName = CDS(8637)})
            _CountryList.Add(New Country With {.Code = CStr(132), .Name = CDS(8652), .ReversName = CDS(8657)})
            _CountryList.Add(New Country With {.Code = CStr(133), .Name = CDS(8670), .ReversName = CDS(8675)})
            _CountryList.Add(New Country With {.Code = CStr(134), .Name = CDS(8690), .ReversName = CDS(8695)})
            _CountryList.Add(New Country With {.Code = CStr(135), .Name = CDS(8716), .ReversName = CDS(8721)})
            _CountryList.Add(New Country With {.Code = CStr(136), .Name = CDS(8754), .ReversName = CDS(8759)})
            ' Code 137 moves 82 keys, from code 136's 8754 to 8836. Each row holds its own literal
            ' keys, so removing or reordering a row never shifts the keys that the rows around it
            ' read; only codes and list positions would change.
            _CountryList.Add(New Country With {.Code = CStr(137), .Name = CDS(8836), .ReversName = CDS(8841)})
            _CountryList.Add(New Country With {.Code = CStr(138), .Name = CDS(8850), .ReversName = CDS(8855)})
            _CountryList.Add(New Country With {.Code = CStr(139), .Name = CDS(8870), .ReversName = CDS(8875)})
            _CountryList.Add(New Country With {.Code = CStr(140), .Name = CDS(8892), .ReversName = CDS(8897)})
            _CountryList.Add(New Country With {.Code = CStr(141), .Name = CDS(8916), .ReversName = CDS(8921)})
            _CountryList.Add(New Country With {.Code = CStr(142), .Name = CDS(8970), .ReversName = CDS(8975)})
            _CountryList.Add(New Country With {.Code = CStr(143), .Name = CDS(8996), .ReversName = CDS(9001)})
            _CountryList.Add(New Country With {.Code = CStr(144), .Name = CDS(9022), .ReversName = CDS(9027)})
            _CountryList.Add(New Country With {.Code = CStr(145), .Name = CDS(9048), .ReversName = CDS(9053)})
            _CountryList.Add(New Country With {.Code = CStr(146), .Name = CDS(9064), .ReversName = CDS(9069)})
            _CountryList.Add(New Country With {.Code = CStr(147), .Name = CDS(9088), .ReversName = CDS(9093)})
            _CountryList.Add(New Country With {.Code = CStr(148), .Name = CDS(9110), .ReversName = CDS(9115)})
            _CountryList.Add(New Country With {.Code = CStr(149), .Name = CDS(9128), .ReversName = CDS(9133)})
            ' Code 150 sits at index 149 after a fill and reads 9146 and 9151. Id turns "150" back
            ' into 150, and 150 - 1 gives that same index, as long as the list was filled from
            ' empty and has not been edited since.
            _CountryList.Add(New Country With {.Code = CStr(150), .Name = CDS(9146), .ReversName = CDS(9151)})
            _CountryList.Add(New Country With {.Code = CStr(151), .Name = CDS(9168), .ReversName = CDS(9173)})
            _CountryList.Add(New Country With {.Code = CStr(152), .Name = CDS(9194), .ReversName = CDS(9199)})
            _CountryList.Add(New Country With {.Code = CStr(153), .Name = CDS(9214), .ReversName = CDS(9219)})
            _CountryList.Add(New Country With {.Code = CStr(154), .Name = CDS(9246), .ReversName = CDS(9251)})
            _CountryList.Add(New Country With {.Code = CStr(155), .Name = CDS(9262), .ReversName = CDS(9267)})
            _CountryList.Add(New Country With {.Code = CStr(156), .Name = CDS(9296), .ReversName = CDS(9301)})
            _CountryList.Add(New Country With {.Code = CStr(157), .Name = CDS(9316), .ReversName = CDS(9321)})
            _CountryList.Add(New Country With {.Code = CStr(158), .Name = CDS(9340), .ReversName = CDS(9345)})
            _CountryList.Add(New Country With {.Code = CStr(159), .Name = CDS(9368), .ReversName = CDS(9373)})
            ' Code 160 reads 9386 and 9391. Each code is unique only because each row states the
            ' next number itself. The fill never compares codes, so a repeated number typed into a
            ' row would go in without any error.
            _CountryList.Add(New Country With {.Code = CStr(160), .Name = CDS(9386), .ReversName = CDS(9391)})
            _CountryList.Add(New Country With {.Code = CStr(161), .Name = CDS(9402), .ReversName = CDS(9407)})
            _CountryList.Add(New Country With {.Code = CStr(162), .Name = CDS(9418), .ReversName = CDS(9423)})
            _CountryList.Add(New Country With {.Code = CStr(163), .Name = CDS(9432), .ReversName = CDS(9437)})
            _CountryList.Add(New Country With {.Code = CStr(164), .Name = CDS(9460), .ReversName = CDS(9465)})
            _CountryList.Add(New Country With {.Code = CStr(165), .Name = CDS(9474), .ReversName = CDS(9479)})
            _CountryList.Add(New Country With {.Code = CStr(166), .Name = CDS(9492), .ReversName = CDS(9497)})
            _CountryList.Add(New Country With {.Code = CStr(167), .Name = CDS(9506), .ReversName = CDS(9511)})
            _CountryList.Add(New Country With {.Code = CStr(168), .Name = CDS(9544), .ReversName = CDS(9549)})
            _CountryList.Add(New Country With {.Code = CStr(169), .Name = CDS(9582), .ReversName = CDS(9587)})
            _CountryList.Add(New Country With {.Code = CStr(170), .Name = CDS(9610), .ReversName = CDS(9615)})
            _CountryList.Add(New Country With {.Code = CStr(171), .Name = CDS(9632), .ReversName = CDS(9637)})
            _CountryList.Add(New Country With {.Code = CStr(172), .Name = CDS(9650), .ReversName = CDS(9655)})
            _CountryList.Add(New Country With {.Code = CStr(173), .Name = CDS(9706), .ReversName = CDS(9711)})
            ' Code 174 reads 9744, the last key before the repeated pair. The next row drops back
            ' to 7866, and the row after that resumes at 9772, so this is the only point where the
            ' rising order breaks.
            _CountryList.Add(New Country With {.Code = CStr(174), .Name = CDS(9744), .ReversName = CDS(9749)})
            ' Code 175 takes its Name and ReversName from the same CDS keys as code 99, which are
            ' 7866 and 7871. The two entries therefore carry the same texts under different codes.
            _CountryList.Add(New Country With {.Code = CStr(175), .Name = CDS(7866), .ReversName = CDS(7871)})
            ' Code 176 picks up the rising order again at 9772, which is 28 above code 174's 9744.
            ' Because of the repeat, the 238 rows read only 237 distinct Name keys, so a set of
            ' Name texts built from these rows has at most 237 members.
            _CountryList.Add(New Country With {.Code = CStr(176), .Name = CDS(9772), .ReversName = CDS(9777)})
            _CountryList.Add(New Country With {.Code = CStr(177), .Name = CDS(9794), .ReversName = CDS(9799)})
            _CountryList.Add(New Country With {.Code = CStr(178), .Name = CDS(9810), .ReversName = CDS(9815)})
            _CountryList.Add(New Country With {.Code = CStr(179), .Name = CDS(9832), .ReversName = CDS(9837)})
            _CountryList.Add(New Country With {.Code = CStr(180), .Name = CDS(9848), .ReversName = CDS(9853)})
            _CountryList.Add(New Country With {.Code = CStr(181), .Name = CDS(9868), .ReversName = CDS(9873)})
            _CountryList.Add(New Country With {.Code = CStr(182), .Name = CDS(9888), .ReversName = CDS(9893)})
            _CountryList.Add(New Country With {.Code = CStr(183), .Name = CDS(9906), .ReversName = CDS(9911)})
            _CountryList.Add(New Country With {.Code = CStr(184), .Name = CDS(9924), .ReversName = CDS(9929)})
            _CountryList.Add(New Country With {.Code = CStr(185), .Name = CDS(9954), .ReversName = CDS(9959)})
            _CountryList.Add(New Country With {.Code = CStr(186), .Name = CDS(9990), .ReversName = CDS(9995)})
            _CountryList.Add(New Country With {.Code = CStr(187), .Name = CDS(10016), .ReversName = CDS(10021)})
            _CountryList.Add(New Country With {.Code = CStr(188), .Name = CDS(10032), .ReversName = CDS(10037)})
            _CountryList.Add(New Country With {.Code = CStr(189), .Name = CDS(10050), .ReversName = CDS(10055)})
            _CountryList.Add(New Country With {.Code = CStr(190), .Name = CDS(10074), .ReversName = CDS(10079)})
            _CountryList.Add(New Country With {.Code = CStr(191), .Name = CDS(10104), .ReversName = CDS(10109)})
            _CountryList.Add(New Country With {.Code = CStr(192), .Name = CDS(10126), .ReversName = CDS(10131)})
            _CountryList.Add(New Country With {.Code = CStr(193), .Name = CDS(10176), .ReversName = CDS(10181)})
            _CountryList.Add(New Country With {.Code = CStr(194), .Name = CDS(10198), .ReversName = CDS(10203)})
            _CountryList.Add(New Country With {.Code = CStr(195), .Name = CDS(10228), .ReversName = CDS(10233)})
            _CountryList.Add(New Country With {.Code = CStr(196), .Name = CDS(10254), .ReversName = CDS(10259)})
            _CountryList.Add(New Country With {.Code = CStr(197), .Name = CDS(10274), .ReversName = CDS(10279)})
            _CountryList.Add(New Country With {.Code = CStr(198), .Name = CDS(10294), .ReversName = CDS(10299)})
            _CountryList.Add(New Country With {.Code = CStr(199), .Name = CDS(10316), .ReversName = CDS(10321)})
            _CountryList.Add(New Country With {.Code = CStr(200), .Name = CDS(10364), .ReversName = CDS(10369)})
            _CountryList.Add(New Country With {.Code = CStr(201), .Name = CDS(10392), .ReversName = CDS(10397)})
            _CountryList.Add(New Country With {.Code = CStr(202), .Name = CDS(10408), .ReversName = CDS(10413)})
            _CountryList.Add(New Country With {.Code = CStr(203), .Name = CDS(10432), .ReversName = CDS(10437)})
            _CountryList.Add(New Country With {.Code = CStr(204), .Name = CDS(10486), .ReversName = CDS(10491)})
            _CountryList.Add(New Country With {.Code = CStr(205), .Name = CDS(10500), .ReversName = CDS(10505)})
            ' Code 206 steps 76 keys, from code 205's 10500 to 10576. The codes still run in order
            ' with no gaps, so each row's code still equals its position in this block, counted
            ' from 1.
            _CountryList.Add(New Country With {.Code = CStr(206), .Name = CDS(10576), .ReversName = CDS(10581)})
            _CountryList.Add(New Country With {.Code = CStr(207), .Name = CDS(10590), .ReversName = CDS(10595)})
            _CountryList.Add(New Country With {.Code = CStr(208), .Name = CDS(10612), .ReversName = CDS(10617)})
            _CountryList.Add(New Country With {.Code = CStr(209), .Name = CDS(10638), .ReversName = CDS(10643)})
            _CountryList.Add(New Country With {.Code = CStr(210), .Name = CDS(10658), .ReversName = CDS(10663)})
            _CountryList.Add(New Country With {.Code = CStr(211), .Name = CDS(10686), .ReversName = CDS(10691)})
            _CountryList.Add(New Country With {.Code = CStr(212), .Name = CDS(10716), .ReversName = CDS(10721)})
            _CountryList.Add(New Country With {.Code = CStr(213), .Name = CDS(10736), .ReversName = CDS(10741)})
            _CountryList.Add(New Country With {.Code = CStr(214), .Name = CDS(10752), .ReversName = CDS(10757)})
            _CountryList.Add(New Country With {.Code = CStr(215), .Name = CDS(10770), .ReversName = CDS(10775)})
            _CountryList.Add(New Country With {.Code = CStr(216), .Name = CDS(10814), .ReversName = CDS(10819)})
            _CountryList.Add(New Country With {.Code = CStr(217), .Name = CDS(10832), .ReversName = CDS(10837)})
            _CountryList.Add(New Country With {.Code = CStr(218), .Name = CDS(10850), .ReversName = CDS(10855)})
            _CountryList.Add(New Country With {.Code = CStr(219), .Name = CDS(10872), .ReversName = CDS(10877)})
            _CountryList.Add(New Country With {.Code = CStr(220), .Name = CDS(10892), .ReversName = CDS(10897)})
            _CountryList.Add(New Country With {.Code = CStr(221), .Name = CDS(10910), .ReversName = CDS(10915)})
            _CountryList.Add(New Country With {.Code = CStr(222), .Name = CDS(10970), .ReversName = CDS(10975)})
            _CountryList.Add(New Country With {.Code = CStr(223), .Name = CDS(11002), .ReversName = CDS(11007)})
            _CountryList.Add(New Country With {.Code = CStr(224), .Name = CDS(11022), .ReversName = CDS(11027)})
            _CountryList.Add(New Country With {.Code = CStr(225), .Name = CDS(11048), .ReversName = CDS(11053)})
            _CountryList.Add(New Country With {.Code = CStr(226), .Name = CDS(11078), .ReversName = CDS(11083)})
            ' Code 227 reads 11146 and 11151. If CDS throws on either key here, codes 1 to 226 are
            ' already in the list and Count is 226, so later constructions will not add the rows
            ' that are still missing.
            _CountryList.Add(New Country With {.Code = CStr(227), .Name = CDS(11146), .ReversName = CDS(11151)})
            _CountryList.Add(New Country With {.Code = CStr(228), .Name = CDS(11170), .ReversName = CDS(11175)})
            _CountryList.Add(New Country With {.Code = CStr(229), .Name = CDS(11222), .ReversName = CDS(11227)})
            _CountryList.Add(New Country With {.Code = CStr(230), .Name = CDS(11268), .ReversName = CDS(11273)})
            _CountryList.Add(New Country With {.Code = CStr(231), .Name = CDS(11288), .ReversName = CDS(11293)})
            _CountryList.Add(New Country With {.Code = CStr(232), .Name = CDS(11308), .ReversName = CDS(11313)})
            _CountryList.Add(New Country With {.Code = CStr(233), .Name = CDS(11348), .ReversName = CDS(11353)})
            _CountryList.Add(New Country With {.Code = CStr(234), .Name = CDS(11364), .ReversName = CDS(11369)})
            _CountryList.Add(New Country With {.Code = CStr(235), .Name = CDS(11380), .ReversName = CDS(11385)})
            _CountryList.Add(New Country With {.Code = CStr(236), .Name = CDS(11400), .ReversName = CDS(11405)})
            _CountryList.Add(New Country With {.Code = CStr(237), .Name = CDS(11430), .ReversName = CDS(11435)})
            ' Code 238 is the last row, so a complete fill leaves Count at 238 with this entry at
            ' index 237. Appending a row after this one with code 239 keeps code n at index n - 1.
            ' Inserting a row with a new code in the middle would break that rule for every row
            ' after it.
            _CountryList.Add(New Country With {.Code = CStr(238), .Name = CDS(11448), .ReversName = CDS(11453)})
        End If

    End Sub
    ''' <summary>
    ''' Setting this to Nothing or to an empty list makes the next construction add the 238 default
    ''' entries again. Setting it to a list that has entries keeps that list in place until it is
    ''' replaced here, because the constructor never adds to a list that is not empty.
    ''' </summary>
    Public Shared Property CountryList As List(Of Country)
        Get
            ' Before any Countries is constructed, this returns Nothing unless a list was
            ' assigned. The list returned is the shared instance itself, so adding, removing or
            ' editing entries through it changes what every later reader and every later
            ' construction sees.
            Return _CountryList
        End Get
        Set(value As List(Of Country))
            ' The test compares references, not contents. Assigning the list already held changes
            ' nothing, while any other list replaces it, even one with the same entries. The new
            ' list is not filled here. Filling happens only at the next construction, and only if
            ' the list is Nothing or empty at that point.
            If _CountryList IsNot value Then
                ' Only the shared field changes. Code that kept a reference to the old list object
                ' still holds it and sees none of the later changes, while every later read of
                ' CountryList and every later construction works on the new value. When value is
                ' Nothing, reads return Nothing until the next construction creates and fills a
                ' new list.
                _CountryList = value
            End If
        End Set
    End Property
End Class

''' <summary>One entry of the country list; CountryFlagPath is the flag's file name that CountryFlagConverter completes.</summary>
Public Class Country
    ''' <summary>
    ''' Code is the only stored value that tells entries apart. Id is recomputed from it on every
    ''' read, so assigning a new Code changes Id at once, with nothing to keep in step.
    ''' </summary>
    Public Property Code As String
    ''' <summary>
    ''' Id has no setter and no backing field. For the entries made by the constructor it equals the
    ''' number that was passed to CStr, so code 175 gives Id 175 even though its keys match those of
    ''' code 99.
    ''' </summary>
    Public ReadOnly Property Id As Integer
        Get
            ' CInt parses the text on every read, so "238" gives 238. When Code is Nothing the
            ' result is 0, while text that is not a number, such as "AB", makes the read throw
            ' InvalidCastException.
            Return CInt(Code)
        End Get
    End Property
    ''' <summary>The name the program matches against the PC's country (007 PPane).</summary>
    Public ReadOnly Property CountryEN As String
        Get
            ' CountryEN reads straight through to Name and stores nothing of its own, so setting
            ' Name changes it at once. For codes 99 and 175 it returns values read from the same
            ' CDS key, so a match on CountryEN alone cannot tell those two entries apart.
            Return Name
        End Get
    End Property
    ''' <summary>
    ''' The constructor sets Name from the lower key of each row's pair, and any holder of the entry
    ''' can reassign it later. The shared list hands out the same Country objects to every reader,
    ''' so such a change is seen by all of them.
    ''' </summary>
    Public Property Name As String
    ''' <summary>
    ''' ReversName is set from the higher key of the pair; for code 50 that key is 6559. No other
    ''' member of Country is derived from it.
    ''' </summary>
    Public Property ReversName As String
    ''' <summary>
    ''' The constructor sets only Code, Name and ReversName, so CountryFlagPath stays Nothing on all
    ''' 238 entries until something else assigns it.
    ''' </summary>
    Public Property CountryFlagPath As String
End Class
