''' <summary>
''' Holds one load acting on a beam: its category and sub category, a characteristic value q_kar
''' with three combination factors psi_0 to psi_2, and where along the beam and over what width it
''' acts. The values come from one of four sources: SetCategory fills them from a fixed table for
''' imposed and snow loads, SetOwnerDefinedLoad and SetSelfWeight take them from the caller, and
''' ReadData reads them from a file. WriteData and ReadData form a pair that stores the load as text
''' lines whose layout depends on the category. For table categories, ReadData stores only the sub
''' category and calls SetCategory to get the values back. The position and width setters reject
''' negative values with an exception, which also reaches a caller of ReadData.
''' </summary>
Public Class SBCEuroCodeLoadCategory
    Public CLoad As Object
    Public CategoryName As String 'Exempler "Nyttig last", "Egen last", "Egentyngd", "Snölast"
    Public SubCategoryName As String ' Nyttig last: A1, A2...., Snözon: 1,1.5, 2.9 etc
    Public CategoryDescription As String
    ''' <summary>
    ''' WriteData and ReadData neither store nor read this value. ReadData only multiplies it into
    ''' q_kar_tot, so it must be set before ReadData for that total to be nonzero.
    ''' </summary>
    Public LoadWidth As Double
    ''' <summary>
    ''' SetSelfWeight, SetOwnerDefinedLoad, SetCategory and ReadData all overwrite this
    ''' characteristic value.
    ''' </summary>
    Public q_kar As Double
    ''' <summary>
    ''' Set only at the end of a successful ReadData, as q_kar * LoadWidth * 1000; for example, 2.0
    ''' and 1.2 give 2400. A read that returns early leaves it unchanged.
    ''' </summary>
    Public q_kar_tot As Double
    ''' <summary>
    ''' The three psi factors come from the SetCategory table, from SetOwnerDefinedLoad or from an
    ''' own-load file line; a self weight keeps whatever values they held before.
    ''' </summary>
    Public psi_0 As Double
    Public psi_1 As Double
    Public psi_2 As Double
    Public BeenHeadLoad As Boolean
    Public BeamSelfWeight As Boolean

    ''' <summary>
    ''' Takes the weight as Object and lets Visual Basic convert it to Double on assignment, so a
    ''' numeric string also works; the psi factors and SubCategoryName keep their previous values.
    ''' </summary>
    Public Sub SetSelfWeight(ByVal weight As Object)
        q_kar = weight
        CategoryName = "Egentyngd"
    End Sub

    Private m_FreeLoad As Boolean 'Standard value is false
    ''' <summary>
    ''' Stored in files as "1" for true and "0" for false and read back with CBool; only the
    ''' own-load category writes or reads it.
    ''' </summary>
    Public Property FreeLoad() As Boolean
        Get
            Return m_FreeLoad
        End Get
        Set(ByVal value As Boolean)
            m_FreeLoad = value
        End Set
    End Property

    Private m_shapeCoefficient As Double
    ''' <summary>
    ''' Written and read only for snow loads, next to the sub category; SetCategory does not touch
    ''' it, so it keeps the value read from the file.
    ''' </summary>
    Public Property shapeCoefficient() As Double
        Get
            Return m_shapeCoefficient
        End Get
        Set(ByVal value As Double)
            ' The test is written as Not (value >= 0) so that NaN, for which every comparison is
            ' false, is rejected along with negative numbers; the same test guards each position
            ' and width setter below.
            If Not (value >= 0) Then
                Throw New Exception("LoadStartCoordinate<0")
            End If
            m_shapeCoefficient = value
        End Set
    End Property

    Private m_LoadStartCoordinate As Double
    Public Property LoadStartCoordinate() As Double
        Get
            Return m_LoadStartCoordinate
        End Get
        Set(ByVal value As Double)
            If Not (value >= 0) Then
                Throw New Exception("LoadStartCoordinate<0")
            End If
            m_LoadStartCoordinate = value
        End Set
    End Property


    Private m_LoadEndCoordinate As Double
    Public Property LoadEndCoordinate() As Double
        Get
            Return m_LoadEndCoordinate
        End Get
        Set(ByVal value As Double)
            If Not (value >= 0) Then
                Throw New Exception("LoadEndCoordinate<0")
            End If
            m_LoadEndCoordinate = value
        End Set
    End Property


    Private m_LoadWidthAtStart As Double
    Public Property LoadWidthAtStart() As Double
        Get
            Return m_LoadWidthAtStart
        End Get
        Set(ByVal value As Double)
            If Not (value >= 0) Then
                Throw New Exception("LoadWidthAtStart<0")
            End If
            m_LoadWidthAtStart = value
        End Set
    End Property

    Private m_LoadWidthAtEnd As Double
    Public Property LoadWidthAtEnd() As Double
        Get
            Return m_LoadWidthAtEnd
        End Get
        Set(ByVal value As Double)
            If Not (value >= 0) Then
                Throw New Exception("LoadWidthAtEnd<0")
            End If
            m_LoadWidthAtEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Marks the load as own defined and takes every value from the caller instead of the table;
    ''' WriteData then stores all of them, since ReadData does not rebuild this category through
    ''' SetCategory.
    ''' </summary>
    Public Sub SetOwnerDefinedLoad(ByVal Name As String, ByVal Description As String, ByVal q_karIN As Double, ByVal psi_0IN As Double, ByVal psi_1IN As Double, ByVal psi_2IN As Double, ByVal FL As Boolean)
        CategoryName = "Egen last"
        SubCategoryName = Name
        CategoryDescription = Description
        q_kar = q_karIN
        psi_0 = psi_0IN
        psi_1 = psi_1IN
        psi_2 = psi_2IN
        FreeLoad = FL
    End Sub

    ''' <summary>
    ''' Looks up q_kar, the psi factors and the description from the category and sub category; the
    ''' two names are stored in any case, even when no table row matches.
    ''' </summary>
    Public Sub SetCategory(ByVal LoadCategory As String, ByVal SubLoadCategory As String)
        CategoryName = LoadCategory
        SubCategoryName = SubLoadCategory
        Select Case LoadCategory
            Case "Nyttig last"
                ' A sub category missing from this list matches nothing, so the earlier q_kar, psi
                ' factors and description stay in place and no message is shown.
                Select Case SubLoadCategory
                    Case "A1"
                        CategoryDescription = "Bostäder -Bjälklag"
                        q_kar = 2.0
                        psi_0 = 0.7
                        psi_1 = 0.5
                        psi_2 = 0.3
                    Case "A2"
                        CategoryDescription = "Bostäder -Trappor"
                        q_kar = 2.0 'beror på räcke etc i detalj.!
                        psi_0 = 0.7
                        psi_1 = 0.5
                        psi_2 = 0.3
                    Case "A3"
                        CategoryDescription = "Bostäder -Balkonger"
                        q_kar = 3.5
                        psi_0 = 0.7
                        psi_1 = 0.5
                        psi_2 = 0.3
                    Case "A4"
                        CategoryDescription = "Bostäder -Vindsbjälklag I"
                        q_kar = 1.0
                        psi_0 = 0.7
                        psi_1 = 0.5
                        psi_2 = 0.3
                    Case "A5"
                        CategoryDescription = "Bostäder -Vindsbjälklag II"
                        q_kar = 0.5
                        psi_0 = 0.7
                        psi_1 = 0.5
                        psi_2 = 0.3
                    Case "B" 'Kontorsrumslokaler
                        CategoryDescription = "Kontorslokaler"
                        q_kar = 2.5
                        psi_0 = 0.7
                        psi_1 = 0.5
                        psi_2 = 0.3
                    Case "C1"
                        CategoryDescription = "Samlingslokaler med bord"
                        q_kar = 2.5
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "C2"
                        CategoryDescription = "Samlingslokaler med fasta sittplatser"
                        q_kar = 2.5
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "C3"
                        CategoryDescription = "Samlingslokaler utan hinder för förflyttning"
                        q_kar = 3.0
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "C4"
                        CategoryDescription = "Samlingslokaler med fysiska aktivietter"
                        q_kar = 4.0
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "C5"
                        CategoryDescription = "Samlingslokaler med stora folksamlingar"
                        q_kar = 5.0
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "D1"
                        CategoryDescription = "Affärslokaler detaljhandel"
                        q_kar = 4.0
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "D2"
                        CategoryDescription = "Affärslokaler varuhus"
                        q_kar = 5.0
                        psi_0 = 0.7
                        psi_1 = 0.7
                        psi_2 = 0.6
                    Case "E1"
                        CategoryDescription = "Lättare industri, Lager"
                        q_kar = 5.0
                        psi_0 = 1.0
                        psi_1 = 0.9
                        psi_2 = 0.8
                End Select

            Case "Snölast"
                ' Each zone with a fraction is listed with both a point and a comma, so "2,5" and
                ' "2.5" give the same values whichever decimal separator produced the text.
                Select Case SubLoadCategory
                    Case "1"
                        CategoryDescription = "Snözon 1"
                        q_kar = 1.0
                        psi_0 = 0.6
                        psi_1 = 0.3
                        psi_2 = 0.1
                    Case "1.5"
                        CategoryDescription = "Snözon 1.5"
                        q_kar = 1.5
                        psi_0 = 0.6
                        psi_1 = 0.3
                        psi_2 = 0.1
                    Case "1,5"
                        CategoryDescription = "Snözon 1.5"
                        q_kar = 1.5
                        psi_0 = 0.6
                        psi_1 = 0.3
                        psi_2 = 0.1
                    Case "2"
                        CategoryDescription = "Snözon 2"
                        q_kar = 2.0
                        psi_0 = 0.7
                        psi_1 = 0.4
                        psi_2 = 0.2
                    Case "2.5"
                        CategoryDescription = "Snözon 2.5"
                        q_kar = 2.5
                        psi_0 = 0.7
                        psi_1 = 0.4
                        psi_2 = 0.2
                    Case "2,5"
                        CategoryDescription = "Snözon 2.5"
                        q_kar = 2.5
                        psi_0 = 0.7
                        psi_1 = 0.4
                        psi_2 = 0.2
                    Case "3"
                        CategoryDescription = "Snözon 3"
                        q_kar = 3.0
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                    Case "3.5"
                        CategoryDescription = "Snözon 3.5"
                        q_kar = 3.5
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                    Case "3,5"
                        CategoryDescription = "Snözon 3.5"
                        q_kar = 3.5
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                    Case "4.5"
                        CategoryDescription = "Snözon 4.5"
                        q_kar = 4.5
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                    Case "4,5"
                        CategoryDescription = "Snözon 4.5"
                        q_kar = 4.5
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                    Case "5.5"
                        CategoryDescription = "Snözon 5.5"
                        q_kar = 5.5
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                    Case "5,5"
                        CategoryDescription = "Snözon 5.5"
                        q_kar = 5.5
                        psi_0 = 0.8
                        psi_1 = 0.6
                        psi_2 = 0.2
                End Select
            ' Own loads and self weight keep the values already set by SetOwnerDefinedLoad,
            ' SetSelfWeight or ReadData; these empty cases keep them out of the Case Else reset
            ' below.
            Case "Egen last"

            Case "Egentyngd"

            Case Else
                ' Any other category name shows a message box and zeroes q_kar and the psi
                ' factors, while the description and shape coefficient keep their old values.
                MsgBox("ERROR: " & vbNewLine & "Load category unknown all values is set to ZERO!")
                q_kar = 0
                psi_0 = 0
                psi_1 = 0
                psi_2 = 0
        End Select
    End Sub

    ''' <summary>
    ''' Writes two to four lines depending on the category, and ReadData must read them back in the
    ''' same order. A category not listed writes only the name line and the coordinate line. Numbers
    ''' are written with the current culture's decimal separator and read back the same way, so the
    ''' file only reads back under the same separator.
    ''' </summary>
    Public Sub WriteData(ByVal sw As System.IO.StreamWriter)
        sw.WriteLine(CategoryName)
        ' This space starts the following line. The reader skips empty tokens, strips spaces from
        ' the sub category and drops it from an own load's name, so the space does no harm there.
        sw.Write(" ")
        ' Self weight stores only q_kar, and ReadData sets nothing else for this category.
        If CategoryName = "Egentyngd" Then
            sw.Write(q_kar)
            sw.Write(" ")
            sw.WriteLine(" // q_kar")
        ElseIf CategoryName = "Egen last" Then
            sw.WriteLine(SubCategoryName)
            sw.WriteLine(CategoryDescription)
            sw.Write(q_kar)
            sw.Write(" ")
            sw.Write(psi_0)
            sw.Write(" ")
            sw.Write(psi_1)
            sw.Write(" ")
            sw.Write(psi_2)
            sw.Write(" ")
            sw.Write(If(FreeLoad, "1", "0"))
            sw.Write(" ")
            sw.WriteLine(" // q_kar, psi0, psi1, psi2, 0=bounded, 1= free load")

        ElseIf CategoryName = "Nyttig last" Then
            ' For imposed loads only the sub category code is stored; ReadData passes it to
            ' SetCategory to get the values back from the table.
            sw.WriteLine(SubCategoryName)

        ElseIf CategoryName = "Snölast" Then
            sw.Write(SubCategoryName) 'Validate so always using double resulted in 1,3 instead of 1.3 (.3delen med snö)
            sw.Write(" ")
            sw.WriteLine(shapeCoefficient)
        End If

        ' Every category ends with this line, so ReadData always reads the positions last.
        sw.Write(LoadStartCoordinate)
        sw.Write(" ")
        sw.Write(LoadEndCoordinate)
        sw.Write(" ")
        sw.Write(LoadWidthAtStart)
        sw.Write(" ")
        sw.Write(LoadWidthAtEnd)
        sw.WriteLine(" // Start End LoadWidthStart LoadWidthEnd")
    End Sub

    ''' <summary>
    ''' Reads one load in the layout WriteData uses and advances Row by one for each line read.
    ''' Returns 0 on success. When a line holds the wrong number of values it returns Row, which is
    ''' then the number of that line, and the fields read so far stay assigned. Text that is not a
    ''' number, or a negative position or width, throws an exception instead.
    ''' </summary>
    Public Function ReadData(ByRef sr As System.IO.StreamReader, ByRef Row As Integer) As Integer
        'Load data dependent on category type readline
        Dim tmpStr As String
        Dim StrArr(SBCDefinitions.MAX_VALUES_IN_ROW) As String 'Max 50 saker....
        Dim i, iCount As Short
        iCount = 0

        ' The category line decides which lines follow; an unknown name reads no extra line and
        ' goes straight to the position line.
        tmpStr = sr.ReadLine
        Row = Row + 1
        CategoryName = tmpStr
        If CategoryName = "Egentyngd" Then
            tmpStr = sr.ReadLine
            Row = Row + 1
            ' Splitting on single spaces yields empty tokens wherever spaces repeat: " 2.5  //
            ' q_kar" gives "", "2.5", "", "//" and "q_kar". The loop skips the empty tokens and
            ' stops at "//", so iCount ends at 1.
            StrArr = Split(tmpStr, " ") 'Här klart datat q_kar       r

            'Validate data
            iCount = 0
            For i = 0 To StrArr.Length - 1
                ' Jumping to Skip2 moves on to the next token, and jumping to Skip1 leaves the
                ' loop, so the trailing comment text is never counted; the later loops use their
                ' labels the same way.
                If StrArr(i) = "" Then GoTo Skip2
                If StrArr(i) = "//" Then GoTo Skip1
                iCount = iCount + 1
                If iCount = 1 Then
                    q_kar = StrArr(i)
                End If
Skip2:
            Next i
Skip1:      If iCount <> 1 Then
                Return Row
            End If

        ElseIf CategoryName = "Egen last" Then
            'Egen last!
            tmpStr = sr.ReadLine 'Name, after the leading space
            Row = Row + 1
            ' Substring(1) drops the space WriteData puts before the name; a name line without
            ' that space loses its first character, and an empty line throws.
            SubCategoryName = tmpStr.Substring(1)
            tmpStr = sr.ReadLine 'Description
            Row = Row + 1
            ' The description is taken whole, spaces included, because it is written on a line of
            ' its own.
            CategoryDescription = tmpStr

            tmpStr = sr.ReadLine
            Row = Row + 1
            StrArr = Split(tmpStr, " ")
            'Validate data
            iCount = 0
            For i = 0 To StrArr.Length - 1
                If StrArr(i) = "" Then GoTo Skip4
                If StrArr(i) = "//" Then GoTo Skip3
                iCount = iCount + 1
                If iCount = 1 Then
                    q_kar = StrArr(i)
                ElseIf iCount = 2 Then
                    psi_0 = StrArr(i)
                ElseIf iCount = 3 Then
                    psi_1 = StrArr(i)
                ElseIf iCount = 4 Then
                    psi_2 = StrArr(i)
                ElseIf iCount = 5 Then
                    ' CBool turns the stored "1" or "0" into True or False. The count check below
                    ' requires all five values, so a line with only four numbers returns Row with
                    ' q_kar and the psi factors already overwritten.
                    FreeLoad = CBool(StrArr(i))
                End If
Skip4:
            Next i
Skip3:      If iCount <> 5 Then
                Return Row
            End If

        ElseIf CategoryName = "Nyttig last" Then
            tmpStr = sr.ReadLine
            ' All spaces are removed, including the one WriteData writes first, so " A1" becomes
            ' "A1" and matches the table.
            tmpStr = tmpStr.Replace(" ", "")
            Row = Row + 1
            SubCategoryName = tmpStr
            ' SetCategory restores q_kar, the psi factors and the description from the table, so
            ' the file need not store them.
            SetCategory(CategoryName, SubCategoryName)
        ElseIf CategoryName = "Snölast" Then
            tmpStr = sr.ReadLine
            Row = Row + 1
            StrArr = Split(tmpStr, " ")
            'Validate data
            iCount = 0
            For i = 0 To StrArr.Length - 1
                If StrArr(i) = "" Then GoTo Skip6
                If StrArr(i) = "//" Then GoTo Skip5
                iCount = iCount + 1
                If iCount = 1 Then
                    SubCategoryName = StrArr(i)
                ElseIf iCount = 2 Then
                    ' The value goes through the property setter, so a negative shape coefficient
                    ' throws an exception rather than returning Row.
                    shapeCoefficient = StrArr(i)
                End If
Skip6:
            Next i
Skip5:      If iCount <> 2 Then
                Return Row
            End If
            ' Runs only after both values were found; the table lookup then sets q_kar and the psi
            ' factors for the zone, while shapeCoefficient keeps the value just read.
            SetCategory(CategoryName, SubCategoryName)
        End If

        'Datat förväntas här i formatet
        ' 1.0 2.0 3 4 // LoadStartCoordinate, LoadEndCoordinate, LoadWidthStart. LoadWidthEnd

        tmpStr = sr.ReadLine
        Row = Row + 1


        StrArr = Split(tmpStr, " ")
        'Validate data
        iCount = 0
        For i = 0 To StrArr.Length - 1
            If StrArr(i) = "" Then GoTo Skip8
            If StrArr(i) = "//" Then GoTo Skip7
            iCount = iCount + 1
            If iCount = 1 Then
                ' Each value passes through its property setter, so a negative number throws out
                ' of ReadData instead of returning Row.
                LoadStartCoordinate = StrArr(i)
            ElseIf iCount = 2 Then
                LoadEndCoordinate = StrArr(i)
            ElseIf iCount = 3 Then
                LoadWidthAtStart = StrArr(i)
            ElseIf iCount = 4 Then
                LoadWidthAtEnd = StrArr(i)
            End If
Skip8:
        Next i
' A line with fewer than four values before "//" returns Row, and so does one with extra values,
' because iCount keeps counting past four.
Skip7:  If iCount <> 4 Then
            Return Row
        End If

        ' Reached only when every line read had its full count of values.
        q_kar_tot = q_kar * LoadWidth * 1000

        ' Zero marks success; on failure the returned Row has been increased at least once, so it
        ' differs from zero when the caller starts counting at zero or above.
        Return 0 'No errors
    End Function

End Class
