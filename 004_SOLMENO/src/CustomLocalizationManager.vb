' Gives Telerik controls the display text chosen by this application, by overriding the lookup
' that the LocalizationManager base class performs for each resource key. The single override
' compares the incoming key against a long run of computed labels. Each label comes from A.DVI.S
' with a numeric index, and a match returns the value from the result index paired with that
' label. Eight labels defer to the base implementation instead, and a key that matches nothing is
' returned as it is. No state is kept between calls. An instance only takes effect once it is
' assigned as the manager the controls consult, and nothing in this class makes that assignment.
Imports Telerik.Windows.Controls

''' <summary>
''' Supplies the texts the Telerik controls show for their resource keys. Each key listed below gets
''' a fixed replacement, a few are passed on to the base manager, and every other key comes back unchanged.
''' </summary>
Public Class CustomLocalizationManager
    Inherits LocalizationManager

    ''' <summary>
    ''' Called with a resource key, it answers with the text to display. The Case labels are method
    ''' calls, not constants, so VB tests them one after another from the top and stops at the first
    ''' label equal to the key. A key near the bottom therefore costs one A.DVI.S call for each
    ''' label above it, plus one call for the result. If two labels ever produced the same string,
    ''' only the upper branch would be reachable.
    ''' </summary>
    Public Overrides Function GetStringOverride(key As String) As String
        ' Matching follows the Option Compare setting in force for the file. None is declared
        ' here, so the project setting decides whether letter case matters. Under the default,
        ' Binary, a key must match a label exactly, including case.
        Select Case key
            ' Each branch pairs a label index with a result index. To change the text shown for a
            ' key, change only its result index. Changing the label index changes which key the
            ' branch answers.
            Case A.DVI.S(19336)
                Return A.DVI.S(24196)

            Case A.DVI.S(19345)
                Return A.DVI.S(24207)

            Case A.DVI.S(19362)
                Return A.DVI.S(24218)

            Case A.DVI.S(19369)
                Return A.DVI.S(24225)

            Case A.DVI.S(19378)
                Return A.DVI.S(24236)

            ' Result index 24243 is also returned by the branch for label 21106 further down, so
            ' both keys show the same text. To give them different texts, one of the two branches
            ' needs its own result index.
            Case A.DVI.S(19389)
                Return A.DVI.S(24243)

            Case A.DVI.S(19436)
                Return A.DVI.S(24264)

            Case A.DVI.S(19465)
                Return A.DVI.S(24275)

            Case A.DVI.S(19486)
                Return A.DVI.S(24284)

            Case A.DVI.S(19499)
                Return A.DVI.S(24295)

            Case A.DVI.S(19520)
                Return A.DVI.S(24306)

            Case A.DVI.S(19543)
                Return A.DVI.S(24329)

            Case A.DVI.S(19566)
                Return A.DVI.S(24338)

            Case A.DVI.S(19609)
                Return A.DVI.S(24363)

            Case A.DVI.S(19640)
                Return A.DVI.S(24384)

            Case A.DVI.S(19649)
                Return A.DVI.S(24393)

            Case A.DVI.S(19658)
                Return A.DVI.S(24404)

            Case A.DVI.S(19693)
                Return A.DVI.S(24423)

            Case A.DVI.S(19704)
                Return A.DVI.S(24432)

            Case A.DVI.S(19713)
                Return A.DVI.S(24441)

            Case A.DVI.S(19748)
                Return A.DVI.S(24460)

            Case A.DVI.S(19769)
                Return A.DVI.S(24479)

            Case A.DVI.S(19806)
                Return A.DVI.S(24520)

            Case A.DVI.S(19839)
                Return A.DVI.S(24543)

            Case A.DVI.S(19878)
                Return A.DVI.S(24584)

            Case A.DVI.S(19933)
                Return A.DVI.S(24633)

            Case A.DVI.S(19958)
                Return A.DVI.S(24660)

            Case A.DVI.S(19985)
                Return A.DVI.S(24681)

            Case A.DVI.S(20008)
                Return A.DVI.S(24700)

            Case A.DVI.S(20033)
                Return A.DVI.S(24721)

            Case A.DVI.S(20058)
                Return A.DVI.S(24742)

            Case A.DVI.S(20085)
                Return A.DVI.S(24765)

            Case A.DVI.S(20114)
                Return A.DVI.S(24786)

            Case A.DVI.S(20145)
                Return A.DVI.S(24807)

            Case A.DVI.S(20170)
                Return A.DVI.S(24830)

            Case A.DVI.S(20197)
                Return A.DVI.S(24855)

            Case A.DVI.S(20228)
                Return A.DVI.S(24880)

            Case A.DVI.S(20271)
                Return A.DVI.S(24921)

            Case A.DVI.S(20322)
                Return A.DVI.S(24956)

            Case A.DVI.S(20359)
                Return A.DVI.S(24991)

            Case A.DVI.S(20376)
                Return A.DVI.S(25010)

            Case A.DVI.S(20387)
                Return A.DVI.S(25027)

            Case A.DVI.S(20404)
                Return A.DVI.S(25056)

            Case A.DVI.S(20441)
                Return A.DVI.S(25105)

            Case A.DVI.S(20456)
                Return A.DVI.S(25130)

            Case A.DVI.S(20467)
                Return A.DVI.S(25137)

            Case A.DVI.S(20478)
                Return A.DVI.S(25142)

            Case A.DVI.S(20495)
                Return A.DVI.S(25155)

            Case A.DVI.S(20520)
                Return A.DVI.S(25190)

            Case A.DVI.S(20531)
                Return A.DVI.S(25199)

            Case A.DVI.S(20544)
                Return A.DVI.S(25210)

            Case A.DVI.S(20553)
                Return A.DVI.S(25219)

            Case A.DVI.S(20582)
                Return A.DVI.S(25240)

            Case A.DVI.S(20639)
                Return A.DVI.S(25295)

            Case A.DVI.S(20692)
                Return A.DVI.S(25332)

            Case A.DVI.S(20701)
                Return A.DVI.S(25343)

            Case A.DVI.S(20728)
                Return A.DVI.S(25370)

            Case A.DVI.S(20743)
                Return A.DVI.S(25379)

            Case A.DVI.S(20756)
                Return A.DVI.S(25388)

            Case A.DVI.S(20775)
                Return A.DVI.S(25421)

            Case A.DVI.S(20798)
                Return A.DVI.S(25436)

            Case A.DVI.S(20803)
                Return A.DVI.S(25447)

            Case A.DVI.S(20818)
                Return A.DVI.S(25454)

            Case A.DVI.S(20823)
                Return A.DVI.S(25465)

            Case A.DVI.S(20852)
                Return A.DVI.S(25484)

            Case A.DVI.S(20887)
                Return A.DVI.S(25513)

            Case A.DVI.S(20938)
                Return A.DVI.S(25552)

            Case A.DVI.S(20959)
                Return A.DVI.S(25577)

            Case A.DVI.S(20982)
                Return A.DVI.S(25600)

            Case A.DVI.S(21017)
                Return A.DVI.S(25625)

            Case A.DVI.S(21038)
                Return A.DVI.S(25638)

            Case A.DVI.S(21073)
                Return A.DVI.S(25661)

            ' Shares result index 24243 with the branch for label 19389 above.
            Case A.DVI.S(21106)
                Return A.DVI.S(24243)

            Case A.DVI.S(21131)
                Return A.DVI.S(25688)

            Case A.DVI.S(21162)
                Return A.DVI.S(25709)

            Case A.DVI.S(21191)
                Return A.DVI.S(25732)

            Case A.DVI.S(21204)
                Return A.DVI.S(25743)

            Case A.DVI.S(21233)
                Return A.DVI.S(25760)

            Case A.DVI.S(21266)
                Return A.DVI.S(25777)

            Case A.DVI.S(21305)
                Return A.DVI.S(25806)

            Case A.DVI.S(21336)
                Return A.DVI.S(25827)

            ' This label index, 11799, sits well below its neighbours, which otherwise run from
            ' 19336 upward. Its place in the list matters only for first-match order, not for what
            ' it returns.
            Case A.DVI.S(11799)
                Return A.DVI.S(25848)

            Case A.DVI.S(21349)
                Return A.DVI.S(25859)

            Case A.DVI.S(21370)
                Return A.DVI.S(25882)

            Case A.DVI.S(21389)
                Return A.DVI.S(25901)

            Case A.DVI.S(21404)
                Return A.DVI.S(25952)

            Case A.DVI.S(21423)
                Return A.DVI.S(25967)

            Case A.DVI.S(21430)
                Return A.DVI.S(25972)

            Case A.DVI.S(21441)
                Return A.DVI.S(25983)

            Case A.DVI.S(21458)
                Return A.DVI.S(26002)

            Case A.DVI.S(21475)
                Return A.DVI.S(26027)

            Case A.DVI.S(21498)
                Return A.DVI.S(26068)

            Case A.DVI.S(21511)
                Return A.DVI.S(26081)

            Case A.DVI.S(21526)
                Return A.DVI.S(26102)

            Case A.DVI.S(21539)
                Return A.DVI.S(26111)

            Case A.DVI.S(21584)
                Return A.DVI.S(26206)

            Case A.DVI.S(21607)
                Return A.DVI.S(26227)

            Case A.DVI.S(21646)
                Return A.DVI.S(26254)

            Case A.DVI.S(21717)
                Return A.DVI.S(26315)

            Case A.DVI.S(21764)
                Return A.DVI.S(26338)

            Case A.DVI.S(21809)
                Return A.DVI.S(26357)

            Case A.DVI.S(21866)
                Return A.DVI.S(26380)

            Case A.DVI.S(21911)
                Return A.DVI.S(26397)

            Case A.DVI.S(21966)
                Return A.DVI.S(26414)

            Case A.DVI.S(22013)
                Return A.DVI.S(26431)

            Case A.DVI.S(22068)
                Return A.DVI.S(26448)

            Case A.DVI.S(22141)
                Return A.DVI.S(26475)

            Case A.DVI.S(22190)
                Return A.DVI.S(26490)

            Case A.DVI.S(22257)
                Return A.DVI.S(26517)

            Case A.DVI.S(22310)
                Return A.DVI.S(26534)

            Case A.DVI.S(22359)
                Return A.DVI.S(26549)

            Case A.DVI.S(22394)
                Return A.DVI.S(26552)

            Case A.DVI.S(22427)
                Return A.DVI.S(26557)

            Case A.DVI.S(22456)
                Return A.DVI.S(26568)

            Case A.DVI.S(22473)
                Return A.DVI.S(26579)

            Case A.DVI.S(22522)
                Return A.DVI.S(26604)

            ' These eight keys get no fixed text here. Each is handed, with this manager and the
            ' key, to the base manager, and whatever that returns is shown. Moving one of them to a fixed
            ' text takes it away from that path.
            Case A.DVI.S(22573)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22592)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22641)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22686)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22731)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22796)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22827)
                Return MyBase.GetStringOverride(key)

            Case A.DVI.S(22868)
                Return MyBase.GetStringOverride(key)

            ' Fixed texts resume here. Each key below again gets the value from its own result
            ' index rather than from the base manager.
            Case A.DVI.S(22909)
                Return A.DVI.S(26637)

            Case A.DVI.S(22950)
                Return A.DVI.S(26646)

            Case A.DVI.S(22997)
                Return A.DVI.S(26665)

            Case A.DVI.S(23008)
                Return A.DVI.S(26676)

            Case A.DVI.S(23055)
                Return A.DVI.S(26701)

            ' Here, and in the branches for 23133, 23183, 23260 and 23329, the result is read from
            ' the same index as the label rather than from a separate one. Whatever those calls
            ' give, this branch still claims the key, so the key never reaches Case Else or the
            ' base manager.
            Case A.DVI.S(23116)
                Return A.DVI.S(23116)

            Case A.DVI.S(23133)
                Return A.DVI.S(23133)

            Case A.DVI.S(23164)
                Return A.DVI.S(26726)

            Case A.DVI.S(23183)
                Return A.DVI.S(23183)

            Case A.DVI.S(23260)
                Return A.DVI.S(23260)

            Case A.DVI.S(23329)
                Return A.DVI.S(23329)

            Case A.DVI.S(23392)
                Return A.DVI.S(26747)

            Case A.DVI.S(23411)
                Return A.DVI.S(26768)

            Case A.DVI.S(23442)
                Return A.DVI.S(26801)

            Case A.DVI.S(23481)
                Return A.DVI.S(26842)

            Case A.DVI.S(23522)
                Return A.DVI.S(26865)

            Case A.DVI.S(23533)
                Return A.DVI.S(26872)

            Case A.DVI.S(23550)
                Return A.DVI.S(26887)

            Case A.DVI.S(23567)
                Return A.DVI.S(26902)

            Case A.DVI.S(23582)
                Return A.DVI.S(26917)

            Case A.DVI.S(23619)
                Return A.DVI.S(26964)

            Case A.DVI.S(23650)
                Return A.DVI.S(26997)

            Case A.DVI.S(23699)
                Return A.DVI.S(27030)

            Case A.DVI.S(23748)
                Return A.DVI.S(27063)

            Case A.DVI.S(23771)
                Return A.DVI.S(27088)

            Case A.DVI.S(23782)
                Return A.DVI.S(27113)

            Case A.DVI.S(23799)
                Return A.DVI.S(27148)

            Case A.DVI.S(23836)
                Return A.DVI.S(27165)

            Case A.DVI.S(23885)
                Return A.DVI.S(27192)

            Case A.DVI.S(23926)
                Return A.DVI.S(27209)

            Case A.DVI.S(23969)
                Return A.DVI.S(27228)

            Case A.DVI.S(24012)
                Return A.DVI.S(27247)

            Case A.DVI.S(24061)
                Return A.DVI.S(27286)

            Case A.DVI.S(24114)
                Return A.DVI.S(27307)

            ' This is the last fixed-text branch. Any new branch must go above Case Else, because
            ' VB requires Case Else to be the final clause.
            Case A.DVI.S(24163)
                Return A.DVI.S(27330)

            ' Any key not matched above is returned as the text itself, even one the base manager
            ' could supply text for. A Nothing key that matches no label comes back as Nothing.
            ' Routing unmatched keys to MyBase here would change what every unlisted Telerik
            ' string shows.
            Case Else
                Return key

        End Select
    End Function


End Class
