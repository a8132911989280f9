' Builds the load combinations for one beam from a list of load categories. Callers fill
' loadCategoriesArray through addCategory and then call the SetQd methods. Each SetQd method
' appends SBCEurocodeLoadArray entries to EuroLoadCombinationsArray, starting at index
' nLoadCombinations, and advances that count. Each combination gets an optional self-weight factor
' plus one distributed load per category, scaled by factors chosen from the category name
' (Egentyngd, Snölast, Nyttig last, Egen last). The BeenHeadLoad flag on each category is shared
' state; the ultimate and service methods reset it and then use it to merge related categories
' into one leading-load combination. Calling a method twice appends a second set of combinations
' rather than replacing the first.
Option Strict Off
Option Explicit On
Public Class SBCEurocodeLoadCombination
    ''' <summary>
    ''' Filled from index 0 by addCategory, and the SetQd methods read only the first
    ''' nLoadCategories entries. Declared with upper bound 100, it has 101 slots, so a 102nd
    ''' addCategory call throws IndexOutOfRangeException.
    ''' </summary>
    Public loadCategoriesArray(100) As SBCEuroCodeLoadCategory
    ''' <summary>
    ''' Holds the combinations from the SetQd methods in call order, with entries 0 to
    ''' nLoadCombinations - 1 filled. Each method starts writing at the current nLoadCombinations,
    ''' so a later call does not overwrite entries from an earlier one.
    ''' </summary>
    Public EuroLoadCombinationsArray(100) As SBCEurocodeLoadArray
    ''' <summary>
    ''' Count of filled entries in EuroLoadCombinationsArray, which is also the index the next SetQd
    ''' call writes first.
    ''' </summary>
    Public nLoadCombinations As Integer = 0                   ' Number of Loadings on Beam
    ''' <summary>
    ''' Chooses the branch of SetQd_ServiceLimitState. False gives combinations with the leading
    ''' load at q_kar and the others at psi_0. True gives the leading load at psi_1 and the others
    ''' at psi_2.
    ''' </summary>
    Public ReversibleLimitState As Boolean = True
    ''' <summary>
    ''' Count of categories added so far, and the index addCategory writes next.
    ''' </summary>
    Public nLoadCategories As Integer = 0                     ' Number of Loadcategories
    ''' <summary>
    ''' When True, each combination starts with a self-weight entry whose StartLoad is only a
    ''' factor: 1.35 × SafetyFaktor in qda, 0.89 × 1.35 × SafetyFaktor in qdb and 1 in service
    ''' combinations.
    ''' </summary>
    Public BeamSelfWeight As Boolean = True
    Private ownerBeam As SBCBeam
    Public Qd_boundedLoad As Double = 0                       ' Design load for bounded load
    Public Qd_FreeLoad As Double = 0                          ' Design load for free load
    ''' <summary>
    ''' Only stores the beam reference; both arrays start empty and both counts start at zero.
    ''' </summary>
    Public Sub New(ByRef aBeam As SBCBeam)
        ownerBeam = aBeam
    End Sub
    ''' <summary>
    ''' Appends without checking for duplicates or Nothing; a Nothing entry would throw
    ''' NullReferenceException when a SetQd method reads its CategoryName. Categories are processed
    ''' in the order added, which fixes the order of loads inside each combination and which
    ''' category leads a merged group.
    ''' </summary>
    Public Sub addCategory(ByVal category As SBCEuroCodeLoadCategory) ' Adds a category to array (load combination)
        loadCategoriesArray(nLoadCategories) = category
        nLoadCategories += 1
    End Sub
    ''' <summary>
    ''' Returns 1 for every category, so the Nyttig last products it multiplies keep their value.
    ''' With no As clause and Option Strict Off, the result is an Object that late binding
    ''' multiplies as a number.
    ''' </summary>
    Private Function alfa_a(ByRef ECLC As SBCEuroCodeLoadCategory)
        alfa_a = 1
    End Function
    ''' <summary>
    ''' Writes the ultimate-state combinations. First comes one qda combination in which every
    ''' variable category uses psi_0. Then comes one qdb combination per leading load, with the
    ''' permanent parts reduced by 0.89 and the leader at full value. SafetyClass 1 scales every
    ''' factor by 0.83, 2 by 0.91 and any other value by 1.
    ''' </summary>
    Public Sub SetQd_UltimatLimitState(ByVal SafetyClass As Short)
        'Makes Combinations allFreeLoads should have the same combination factors
        'Every combination beeing dimensionat

        Dim ii, jj, ll As Short
        Dim maxLoad As Double = 0                             ' Sums the Loadcombination to find the maxiumuum load
        Dim qLine As Double = 0

        Dim i_Load As Short = 0

        Dim SafetyFaktor As Double = 0

        ' tempLoad holds the entry returned by each Add call so that its positions and values can
        ' be set on the following lines.
        Dim tempLoad As SBCLoad
        ' Example: SafetyClass 2 gives 0.91, so an Egentyngd load in qda is factored by 1.35 ×
        ' 0.91 = 1.2285.
        If SafetyClass = 1 Then
            SafetyFaktor = 0.83
        ElseIf SafetyClass = 2 Then
            SafetyFaktor = 0.91
        Else
            SafetyFaktor = 1
        End If

        'Calculate the design Load Combination qda, all free loads are treated as not free

        i_Load = nLoadCombinations
        ' The qda entry takes the current free slot, and the qdb entries later follow it at i_Load
        ' + 1, + 2 and so on.
        nLoadCombinations += 1
        EuroLoadCombinationsArray(i_Load) = New SBCEurocodeLoadArray
        EuroLoadCombinationsArray(i_Load).LoadCaseDescription = "qda"
        ' ServiceLimitState False marks every qda and qdb entry as ultimate; the service methods
        ' set True instead.
        EuroLoadCombinationsArray(i_Load).ServiceLimitState = False

        ll = 0
        If BeamSelfWeight = True Then
            ' The self-weight entry carries only the factor in StartLoad; no position or magnitude
            ' is set on it here.
            tempLoad = EuroLoadCombinationsArray(i_Load).AddSelfWeightLoad

            tempLoad.StartLoad = 1.35 * SafetyFaktor
        End If


        ' Adds one distributed load per category. An unrecognised name only shows a message box,
        ' so the combination is still built from the other categories.
        For ii = 0 To nLoadCategories - 1
            If loadCategoriesArray(ii).CategoryName = "Egentyngd" Then

                maxLoad = maxLoad + 1.35 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidth * 1000   ' qd
                ' Positions are copied unchanged from the category, and start and end values use
                ' their own widths, so differing widths give a trapezoidal load. Example: q_kar
                ' 0.5, widths 2 and 4, SafetyFaktor 1 gives 1.35 × 0.5 × 2 × 1000 = 1350 at the
                ' start and 2700 at the end.
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = 1.35 * SafetyFaktor * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000  ' qd
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = 1.35 * SafetyFaktor * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000  ' qd

            ElseIf loadCategoriesArray(ii).CategoryName = "Snölast" Then
                maxLoad = maxLoad + 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidth * 1000 'psib0
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? should be!
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                ' Snölast is the only category whose value also includes shapeCoefficient.
                ' Example: SafetyClass 2, psi_0 0.7, q_kar 1.2, shapeCoefficient 0.8 and width 0.6
                ' give 0.91 × 1.5 × 0.7 × 1.2 × 0.8 × 0.6 × 1000 ≈ 550.4.
                tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).shapeCoefficient * loadCategoriesArray(ii).LoadWidthAtStart * 1000  'psib0
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).shapeCoefficient * loadCategoriesArray(ii).LoadWidthAtEnd * 1000   'psib0

            ElseIf loadCategoriesArray(ii).CategoryName = "Nyttig last" Then
                maxLoad = maxLoad + 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidth * 1000
                ' Nyttig last is added with the True flag whatever the category's FreeLoad holds,
                ' while Egen last below passes its own FreeLoad.
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)    ' Free load? no should always be treated as bounded
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = alfa_a(loadCategoriesArray(ii)) * SafetyFaktor * 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000

                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = alfa_a(loadCategoriesArray(ii)) * SafetyFaktor * 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000

            ElseIf loadCategoriesArray(ii).CategoryName = "Egen last" Then        'undantagsregel ger ingen allfa * osv
                maxLoad = maxLoad + 1.5 * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidth * 1000
                ' Egen last is factored like Nyttig last but without alfa_a, and it keeps the
                ' category's own FreeLoad flag.
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(ii).FreeLoad)    ' Free load? no should always be treated as bounded
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = 1.5 * SafetyFaktor * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000

                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = 1.5 * SafetyFaktor * loadCategoriesArray(ii).psi_0 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000
            Else
                ' The modal box blocks until it is dismissed, and the loop then continues with the
                ' next category.
                MsgBox(("This is an unkonwn loadcategory: " & loadCategoriesArray(ii).CategoryName _
                & loadCategoriesArray(ii).CategoryDescription & "Go to next one"), MsgBoxStyle.OkOnly)
            End If
        Next ii


        '
        'Makes Combinations for All different HEADLOADS
        'qdb = y1 + y2 + ....
        For ll = 0 To nLoadCategories - 1              'Denna resettar alla värden så att lasterna inte stryks vid jämförelse
            ' Clearing the flags first means a category merged into a group by an earlier call is
            ' not skipped in this one.
            loadCategoriesArray(ll).BeenHeadLoad = False 'Detta måste ske efter att kvasipermanent lasten test beräknats
        Next ll

        For ii = 0 To nLoadCategories - 1              'This for-loop makes the combinations for all free linear loads
            ' A category leads only if no earlier combination in this loop has flagged it, and
            ' Egentyngd never leads. Example: Egentyngd, Snölast, Snölast, Nyttig last X, Nyttig
            ' last X and Nyttig last Y give three qdb combinations, led by the first Snölast, the
            ' first X and Y.
            If loadCategoriesArray(ii).BeenHeadLoad = False And loadCategoriesArray(ii).CategoryName <> "Egentyngd" Then
                ' i_Load counts on from the qda index, so the qdb entries sit contiguously after
                ' it.
                i_Load = i_Load + 1                    'a new load combination is gonna be calculated (one woth this as the HeadLoad)
                If i_Load > 100 Then
                    MessageBox.Show("Error in SetQd_UltimatLimitState() ;i_LoadCombinations > 100")
                End If

                EuroLoadCombinationsArray(i_Load) = New SBCEurocodeLoadArray
                ' The description names only the leader's category and subcategory, not the
                ' categories merged into it.
                EuroLoadCombinationsArray(i_Load).LoadCaseDescription = "qdb Huvudlast:" & loadCategoriesArray(ii).CategoryName & " " & loadCategoriesArray(ii).SubCategoryName
                EuroLoadCombinationsArray(i_Load).ServiceLimitState = False
                If BeamSelfWeight = True Then
                    tempLoad = EuroLoadCombinationsArray(i_Load).AddSelfWeightLoad
                    ' Permanent parts in qdb use 0.89 × 1.35 = 1.2015 before the safety factor,
                    ' lower than the 1.35 used in qda.
                    tempLoad.StartLoad = SafetyFaktor * 0.89 * 1.35
                End If

                For jj = 0 To nLoadCategories - 1
                    If loadCategoriesArray(jj).CategoryName = "Egentyngd" Then
                        tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                        tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                        tempLoad.StartLoad = SafetyFaktor * 0.89 * 1.35 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000 ' qd
                        tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                        tempLoad.EndLoad = SafetyFaktor * 0.89 * 1.35 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000 ' qd

                    ElseIf loadCategoriesArray(jj).CategoryName = "Snölast" Then
                        ' When the leader is any Snölast, every Snölast category is taken at full
                        ' value without psi_0 and flagged. All snow categories therefore share one
                        ' combination, whatever their SubCategoryName.
                        If jj = ii Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? should be!
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000  'psib0
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000  'psib0
                            loadCategoriesArray(jj).BeenHeadLoad = True
                        ElseIf loadCategoriesArray(ii).CategoryName = "Snölast" Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            loadCategoriesArray(jj).BeenHeadLoad = True
                        Else
                            ' Snow accompanying a non-snow leader keeps psi_0 and is not flagged,
                            ' so it can still lead its own combination later.
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? no should always be treated as bounded
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                        End If
                    ElseIf loadCategoriesArray(jj).CategoryName = "Nyttig last" Then
                        ' Nyttig last merges only with categories of the same name and the same
                        ' SubCategoryName; those are taken at full value and flagged. Any other
                        ' Nyttig last gets psi_0.
                        If jj = ii Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000 ' qd
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000

                            loadCategoriesArray(jj).BeenHeadLoad = True
                        ElseIf loadCategoriesArray(ii).CategoryName = "Nyttig last" And loadCategoriesArray(ii).SubCategoryName = loadCategoriesArray(jj).SubCategoryName Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000

                            loadCategoriesArray(jj).BeenHeadLoad = True
                        Else
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)  ' Free load? no should always be treated as bounded
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * SafetyFaktor * 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * SafetyFaktor * 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                        End If
                    ElseIf loadCategoriesArray(jj).CategoryName = "Egen last" Then
                        ' Egen last groups like Nyttig last but without alfa_a, and passes its own
                        ' FreeLoad for the leader and its same-subcategory partners.
                        If jj = ii Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(jj).FreeLoad)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000  ' qd
                            loadCategoriesArray(jj).BeenHeadLoad = True
                        ElseIf loadCategoriesArray(ii).CategoryName = "Egen last" And loadCategoriesArray(ii).SubCategoryName = loadCategoriesArray(jj).SubCategoryName Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(jj).FreeLoad)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            loadCategoriesArray(jj).BeenHeadLoad = True
                        Else
                            ' An accompanying Egen last is always added with True, even when the
                            ' category's own FreeLoad is False. Only the leading and
                            ' same-subcategory cases above keep the category's FreeLoad.
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)  ' Free load? no should always be treated as bounded
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = SafetyFaktor * 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                        End If
                    Else
                        ' Because this inner loop runs once per leader, an unknown category
                        ' triggers this warning once for every qdb combination.
                        MsgBox(("This is an unkonwn loadcategory: " & loadCategoriesArray(jj).CategoryName _
                        & loadCategoriesArray(jj).CategoryDescription & "Go to next one"), MsgBoxStyle.OkOnly)
                    End If

                Next jj

            End If
        Next ii

        ' i_Load is the last index written, or the qda index when nothing could lead, so this
        ' leaves nLoadCombinations one past it.
        nLoadCombinations = i_Load + 1
        '
        For ll = 0 To nLoadCategories - 1              'Denna resettar alla värden så att lasterna inte stryks vid jämförelse
            ' Clearing again leaves every flag False on return.
            loadCategoriesArray(ll).BeenHeadLoad = False 'Detta får ske innan kvasipermanent lasten kollas
        Next ll

        ' For each category taken as leader, sums a line load over all categories using LoadWidth:
        ' 1.2015 for Egentyngd, 1.5 for the leader and 1.5 × psi_0 for the rest. The largest sum
        ' goes to qLine and its index to ll. Example: Egentyngd with q_kar 0.5 and width 1 gives
        ' 600.75, and Snölast with q_kar 2 and width 1 adds 3000, for 3600.75.
        qLine = 0
        For ii = 0 To nLoadCategories - 1
            i_Load = ii
            maxLoad = 0
            For jj = 0 To nLoadCategories - 1

                If loadCategoriesArray(jj).CategoryName = "Egentyngd" Then
                    maxLoad = maxLoad + 1.2015 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidth * 1000    ' qd
                Else
                    ' When ii points at an Egentyngd category, the Egentyngd test above wins, so
                    ' every variable category takes psi_0 in that sum.
                    If jj = i_Load Then
                        maxLoad = maxLoad + 1.5 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidth * 1000 'ingen kvasipermanent
                    Else
                        maxLoad = maxLoad + 1.5 * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidth * 1000 'ingen kvasi
                    End If
                End If
            Next
            If maxLoad > qLine Then
                ll = i_Load
                qLine = maxLoad
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes service-state combinations without partial or safety factors, one per leading load,
    ''' using the same grouping rules as the qdb combinations. ReversibleLimitState picks the psi
    ''' factors. When no category can lead, one combination at characteristic values is written
    ''' instead.
    ''' </summary>
    Public Sub SetQd_ServiceLimitState() 'beams as suplied version
        'This version creates a load combination for every variable load
        Dim ii, jj, ll As Short
        Dim i_Load As Short = -1 ' Stays -1 until a combination is written here
        Dim tempLoad As SBCLoad

        If ReversibleLimitState = False Then
            For ii = 0 To nLoadCategories - 1
                loadCategoriesArray(ii).BeenHeadLoad = False
            Next ii
            ' The first unflagged non-Egentyngd category starts a new combination at the next free
            ' slot. An unknown name also passes this test, and its own entry in that combination
            ' is only the warning.
            For ii = 0 To nLoadCategories - 1    ' variable
                If loadCategoriesArray(ii).BeenHeadLoad = False And loadCategoriesArray(ii).CategoryName <> "Egentyngd" Then

                    i_Load = nLoadCombinations
                    nLoadCombinations += 1

                    EuroLoadCombinationsArray(i_Load) = New SBCEurocodeLoadArray
                    EuroLoadCombinationsArray(i_Load).LoadCaseDescription = "Kar. lk med huvudlast " & loadCategoriesArray(ii).CategoryName & " " & loadCategoriesArray(ii).SubCategoryName
                    EuroLoadCombinationsArray(i_Load).ServiceLimitState = True
                    If BeamSelfWeight = True Then
                        tempLoad = EuroLoadCombinationsArray(i_Load).AddSelfWeightLoad
                        ' Factor 1: service combinations take self-weight unfactored.
                        tempLoad.StartLoad = 1
                    End If
                    For jj = 0 To nLoadCategories - 1
                        If loadCategoriesArray(jj).CategoryName = "Egentyngd" Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000

                        ElseIf loadCategoriesArray(jj).CategoryName = "Snölast" Then
                            ' The leading snow category, and every other Snölast when the leader
                            ' is snow, are taken at q_kar × shapeCoefficient and flagged, as in
                            ' the ultimate method.
                            If jj = ii Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? should be!
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True

                            ElseIf loadCategoriesArray(ii).CategoryName = "Snölast" Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            Else
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? no should always be treated as bounded
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                ' Accompanying snow is reduced by psi_0 only.
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            End If


                        ElseIf loadCategoriesArray(jj).CategoryName = "Nyttig last" Then
                            If jj = ii Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000 ' qd
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000   ' qd
                                loadCategoriesArray(jj).BeenHeadLoad = True

                            ElseIf loadCategoriesArray(ii).CategoryName = "Nyttig last" And loadCategoriesArray(ii).SubCategoryName = loadCategoriesArray(jj).SubCategoryName Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000 ' qd
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000   ' qd
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            Else
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True) ' free load
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                ' Accompanying Nyttig last gets psi_0, multiplied by alfa_a, which
                                ' is 1.
                                tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            End If
                        ElseIf loadCategoriesArray(jj).CategoryName = "Egen last" Then
                            If jj = ii Then
                                ' The leading Egen last is taken at q_kar without alfa_a and keeps
                                ' its own FreeLoad flag.
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(jj).FreeLoad)    ' Free load? no should always be treated as bounded
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            ElseIf loadCategoriesArray(ii).CategoryName = "Egen last" And loadCategoriesArray(ii).SubCategoryName = loadCategoriesArray(jj).SubCategoryName Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(jj).FreeLoad)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000  ' qd
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            Else
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)  ' Free load? no should always be treated as bounded
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_0 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            End If
                        Else
                            MsgBox(("This is an unkonwn loadcategory: " & loadCategoriesArray(jj).CategoryName _
                            & loadCategoriesArray(jj).CategoryDescription & "Go to next one"), MsgBoxStyle.OkOnly)
                        End If
                    Next jj
                End If

            Next ii
        Else  'beams as suplied version
            'This version creates one frequent load combination in which variable load only is one type of load
            'or two equal volumes
            For ll = 0 To nLoadCategories - 1              'Denna resettar alla värden så att lasterna inte stryks vid jämförelse
                loadCategoriesArray(ll).BeenHeadLoad = False 'Detta måste ske efter att kvasipermanent lasten test beräknats
            Next ll

            ' Leader selection and grouping match the characteristic branch; only the factors
            ' differ.
            For ii = 0 To nLoadCategories - 1              'This for-loop makes the combinations for all free linear loads
                If loadCategoriesArray(ii).BeenHeadLoad = False And loadCategoriesArray(ii).CategoryName <> "Egentyngd" Then
                    i_Load = nLoadCombinations
                    nLoadCombinations += 1

                    EuroLoadCombinationsArray(i_Load) = New SBCEurocodeLoadArray
                    EuroLoadCombinationsArray(i_Load).LoadCaseDescription = "Frek. lk med huvudlast " & loadCategoriesArray(ii).CategoryName & " " & loadCategoriesArray(ii).SubCategoryName
                    EuroLoadCombinationsArray(i_Load).ServiceLimitState = True
                    If BeamSelfWeight = True Then
                        tempLoad = EuroLoadCombinationsArray(i_Load).AddSelfWeightLoad
                        tempLoad.StartLoad = 1
                    End If
                    For jj = 0 To nLoadCategories - 1
                        If loadCategoriesArray(jj).CategoryName = "Egentyngd" Then
                            tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                            tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                            tempLoad.StartLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                            tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                            tempLoad.EndLoad = loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000

                        ElseIf loadCategoriesArray(jj).CategoryName = "Snölast" Then
                            If jj = ii Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? should be!
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                ' A leading snow group uses psi_1. Example: psi_1 0.4, q_kar 2,
                                ' shapeCoefficient 0.8 and width 1 give 0.4 × 2 × 0.8 × 1 × 1000 =
                                ' 640.
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            ElseIf loadCategoriesArray(ii).CategoryName = "Snölast" Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            Else
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? no should always be treated as bounded
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                ' Accompanying categories take psi_2 here, instead of the psi_0
                                ' used in the characteristic branch.
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_2 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_2 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).shapeCoefficient * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            End If


                        ElseIf loadCategoriesArray(jj).CategoryName = "Nyttig last" Then
                            If jj = ii Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_1 * alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000 ' qd
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_1 * alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000   ' qd
                                loadCategoriesArray(jj).BeenHeadLoad = True

                            ElseIf loadCategoriesArray(ii).CategoryName = "Nyttig last" And loadCategoriesArray(ii).SubCategoryName = loadCategoriesArray(jj).SubCategoryName Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_1 * alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000 ' qd
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_1 * alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000   ' qd
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            Else
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True) ' free load
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).psi_2 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = alfa_a(loadCategoriesArray(jj)) * loadCategoriesArray(jj).psi_2 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            End If
                        ElseIf loadCategoriesArray(jj).CategoryName = "Egen last" Then   'undantagsregel (inget allfa)
                            If jj = ii Then
                                ' The leading Egen last uses psi_1 without alfa_a.
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(jj).FreeLoad)    ' Free load? no should always be treated as bounded
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            ElseIf loadCategoriesArray(ii).CategoryName = "Egen last" And loadCategoriesArray(ii).SubCategoryName = loadCategoriesArray(jj).SubCategoryName Then
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(jj).FreeLoad)
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate
                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_1 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                                loadCategoriesArray(jj).BeenHeadLoad = True
                            Else
                                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)  ' Free load? no should always be treated as bounded
                                tempLoad.StartPosition = loadCategoriesArray(jj).LoadStartCoordinate

                                tempLoad.StartLoad = loadCategoriesArray(jj).psi_2 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtStart * 1000
                                tempLoad.EndPosition = loadCategoriesArray(jj).LoadEndCoordinate
                                tempLoad.EndLoad = loadCategoriesArray(jj).psi_2 * loadCategoriesArray(jj).q_kar * loadCategoriesArray(jj).LoadWidthAtEnd * 1000
                            End If
                            '
                        Else
                            MsgBox(("This is an unkonwn loadcategory: " & loadCategoriesArray(jj).CategoryName _
                                & loadCategoriesArray(jj).CategoryDescription & "Go to next one"), MsgBoxStyle.OkOnly)
                        End If
                    Next jj
                End If

            Next ii
        End If
        ' i_Load is still -1 when no combination was written here.
        If i_Load = -1 Then
            ' Reached only when every category is Egentyngd or there are none, because any other
            ' name leads a combination above. Adding every category at q_kar therefore matches how
            ' Egentyngd is treated elsewhere.
            i_Load = nLoadCombinations
            nLoadCombinations += 1

            EuroLoadCombinationsArray(i_Load) = New SBCEurocodeLoadArray
            EuroLoadCombinationsArray(i_Load).LoadCaseDescription = "Enbart egenvikt i brukgränstillstånd "
            EuroLoadCombinationsArray(i_Load).ServiceLimitState = True
            If BeamSelfWeight = True Then
                tempLoad = EuroLoadCombinationsArray(i_Load).AddSelfWeightLoad
                tempLoad.StartLoad = 1
            End If
            For ii = 0 To nLoadCategories - 1

                ' No name check is made here, since only Egentyngd categories can exist when this
                ' loop runs.
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000
            Next ii
        End If
        ' In every path i_Load is the last index written, so this equals the count already
        ' advanced by the increments.
        nLoadCombinations = i_Load + 1
    End Sub
    ''' <summary>
    ''' Appends one service combination with Egentyngd at q_kar and every variable category at
    ''' psi_2, with no leading load, so BeenHeadLoad is neither read nor changed. Example: Nyttig
    ''' last with psi_2 0.3, q_kar 2.5 and width 1 gives 0.3 × 2.5 × 1 × 1000 = 750.
    ''' </summary>
    Public Sub SetQd_Kvasipermanent()
        Dim ii As Short
        Dim i_Load As Short

        Dim tempLoad As SBCLoad

        i_Load = nLoadCombinations
        nLoadCombinations += 1
        EuroLoadCombinationsArray(i_Load) = New SBCEurocodeLoadArray
        EuroLoadCombinationsArray(i_Load).LoadCaseDescription = "Kvasipermanent"
        EuroLoadCombinationsArray(i_Load).ServiceLimitState = True
        If BeamSelfWeight = True Then
            tempLoad = EuroLoadCombinationsArray(i_Load).AddSelfWeightLoad
            tempLoad.StartLoad = 1
        End If
        For ii = 0 To nLoadCategories - 1
            If loadCategoriesArray(ii).CategoryName = "Egentyngd" Then
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000
            ElseIf loadCategoriesArray(ii).CategoryName = "Snölast" Then
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(False)    ' Free load? should be!
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                ' Snow keeps its shapeCoefficient here, as in every other combination.
                tempLoad.StartLoad = loadCategoriesArray(ii).psi_2 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).shapeCoefficient * loadCategoriesArray(ii).LoadWidthAtStart * 1000
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = loadCategoriesArray(ii).psi_2 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).shapeCoefficient * loadCategoriesArray(ii).LoadWidthAtEnd * 1000
            ElseIf loadCategoriesArray(ii).CategoryName = "Nyttig last" Then
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(True)
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = alfa_a(loadCategoriesArray(ii)) * loadCategoriesArray(ii).psi_2 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000 ' qd
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = alfa_a(loadCategoriesArray(ii)) * loadCategoriesArray(ii).psi_2 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000   ' qd
            ElseIf loadCategoriesArray(ii).CategoryName = "Egen last" Then
                ' Egen last keeps its own FreeLoad flag, while Nyttig last above is always added
                ' as True.
                tempLoad = EuroLoadCombinationsArray(i_Load).AddDistributedLoad(loadCategoriesArray(ii).FreeLoad)    ' Free load? no should always be treated as bounded
                tempLoad.StartPosition = loadCategoriesArray(ii).LoadStartCoordinate
                tempLoad.StartLoad = loadCategoriesArray(ii).psi_2 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtStart * 1000
                tempLoad.EndPosition = loadCategoriesArray(ii).LoadEndCoordinate
                tempLoad.EndLoad = loadCategoriesArray(ii).psi_2 * loadCategoriesArray(ii).q_kar * loadCategoriesArray(ii).LoadWidthAtEnd * 1000
            Else
                MsgBox(("This is an unkonwn loadcategory: " & loadCategoriesArray(ii).CategoryName _
                       & loadCategoriesArray(ii).CategoryDescription & "Go to next one"), MsgBoxStyle.OkOnly)
            End If
        Next ii
    End Sub
End Class
