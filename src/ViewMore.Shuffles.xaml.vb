Imports System.Windows
Imports System.Windows.Controls
Imports System.Drawing.Printing
Imports System.Windows.Threading
Imports System.Threading
Imports MahApps.Metro.Controls.Dialogs
Imports MahApps.Metro.Controls

Partial Public Class ViewMore
    Inherits System.Windows.Controls.Page

    ''' <summary>
    ''' Reorders the passed array in place, then writes every item of arrayA on its own line to
    ''' tbA_Mixed and the item count to lblAcount. Passing Nothing throws NullReferenceException at
    ''' shuffleArray.Length.
    ''' </summary>
    Private Sub ShuffleA(ByRef shuffleArray As [Object]())

        Dim k As Integer
        ' The loop runs exactly once, for k from 1 to 1. A higher bound would reshuffle and
        ' rewrite the box that many times, with only the last pass left on screen.
        For k = 1 To 1 'amount of times thru loop
            ' rtn and ACount are reset on every pass, so the box and label show one pass and never
            ' an accumulation.
            rtn = ""
            ACount = 0
            ' For an empty array the loop body never runs. For one element, GetRandom(0, 1)
            ' returns 0 and the element swaps with itself.
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                ' temp was taken before this overwrite. When index2 equals index, the three steps
                ' leave the element where it was.
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayA
                Console.WriteLine(element)
                ' Every item, the last included, is followed by vbNewLine, so the text ends with a
                ' line break, and a Nothing item adds an empty line. Example: {"x", "y"} gives "x"
                ' & vbNewLine & "y" & vbNewLine. Each concatenation copies the whole text so far,
                ' so the cost grows with the square of the item count.
                rtn = rtn + element + vbNewLine
                ' ACount ends equal to arrayA.Length, and is 0 for an empty array.
                ACount += 1
            Next
            tbA_Mixed.Text = rtn
            ' The Integer is boxed into Content, and the label shows its ToString text.
            lblAcount.Content = ACount
        Next

    End Sub

    ''' <summary>
    ''' Same steps as ShuffleA for arrayB, tbB_Mixed and lblBcount.
    ''' </summary>
    Private Sub ShuffleB(ByRef shuffleArray As [Object]())

        ' Here the reset comes before the loop rather than inside it. That gives the same result
        ' as long as the loop runs once.
        rtn = ""
        BCount = 0

        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayB
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                BCount += 1
            Next
            tbB_Mixed.Text = rtn
            lblBcount.Content = BCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayC, tbC_Mixed and lblCcount.
    ''' </summary>
    Private Sub ShuffleC(ByRef shuffleArray As [Object]())

        rtn = ""
        CCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayC
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                CCount += 1
            Next
            tbC_Mixed.Text = rtn
            lblCcount.Content = CCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayD, tbD_Mixed and lblDcount.
    ''' </summary>
    Private Sub ShuffleD(ByRef shuffleArray As [Object]())

        rtn = ""
        DCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayD
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                DCount += 1
            Next
            tbD_Mixed.Text = rtn
            lblDcount.Content = DCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayE, tbE_Mixed and lblEcount.
    ''' </summary>
    Private Sub ShuffleE(ByRef shuffleArray As [Object]())

        rtn = ""
        ECount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayE
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                ECount += 1
            Next
            tbE_Mixed.Text = rtn
            lblEcount.Content = ECount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayF, tbF_Mixed and lblFcount.
    ''' </summary>
    Private Sub ShuffleF(ByRef shuffleArray As [Object]())

        rtn = ""
        FCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayF
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                FCount += 1
            Next
            tbF_Mixed.Text = rtn
            lblFcount.Content = FCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayG, tbG_Mixed and lblGcount.
    ''' </summary>
    Private Sub ShuffleG(ByRef shuffleArray As [Object]())

        rtn = ""
        GCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayG
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                GCount += 1
            Next
            tbG_Mixed.Text = rtn
            lblGcount.Content = GCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayH, tbH_Mixed and lblHcount.
    ''' </summary>
    Private Sub ShuffleH(ByRef shuffleArray As [Object]())

        rtn = ""
        HCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayH
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                HCount += 1
            Next
            tbH_Mixed.Text = rtn
            lblHcount.Content = HCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayI, tbI_Mixed and lblIcount.
    ''' </summary>
    Private Sub ShuffleI(ByRef shuffleArray As [Object]())

        rtn = ""
        ICount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayI
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                ICount += 1
            Next
            tbI_Mixed.Text = rtn
            lblIcount.Content = ICount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayJ, tbJ_Mixed and lblJcount.
    ''' </summary>
    Private Sub ShuffleJ(ByRef shuffleArray As [Object]())

        rtn = ""
        JCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayJ
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                JCount += 1
            Next
            tbJ_Mixed.Text = rtn
            lblJcount.Content = JCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayK, tbK_Mixed and lblKcount.
    ''' </summary>
    Private Sub ShuffleK(ByRef shuffleArray As [Object]())

        rtn = ""
        KCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayK
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                KCount += 1
            Next
            tbK_Mixed.Text = rtn
            lblKcount.Content = KCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayL, tbL_Mixed and lblLcount.
    ''' </summary>
    Private Sub ShuffleL(ByRef shuffleArray As [Object]())

        rtn = ""
        LCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayL
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                LCount += 1
            Next
            tbL_Mixed.Text = rtn
            lblLcount.Content = LCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayM, tbM_Mixed and lblMcount.
    ''' </summary>
    Private Sub ShuffleM(ByRef shuffleArray As [Object]())

        rtn = ""
        MCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayM
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                MCount += 1
            Next
            tbM_Mixed.Text = rtn
            lblMcount.Content = MCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayN, tbN_Mixed and lblNcount.
    ''' </summary>
    Private Sub ShuffleN(ByRef shuffleArray As [Object]())

        rtn = ""
        NCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayN
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                NCount += 1
            Next
            tbN_Mixed.Text = rtn
            lblNcount.Content = NCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayO, tbO_Mixed and lblOcount.
    ''' </summary>
    Private Sub ShuffleO(ByRef shuffleArray As [Object]())

        rtn = ""
        OCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayO
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                OCount += 1
            Next
            tbO_Mixed.Text = rtn
            lblOcount.Content = OCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayP, tbP_Mixed and lblPcount.
    ''' </summary>
    Private Sub ShuffleP(ByRef shuffleArray As [Object]())

        rtn = ""
        PCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayP
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                PCount += 1
            Next
            tbP_Mixed.Text = rtn
            lblPcount.Content = PCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayQ, tbQ_Mixed and lblQcount.
    ''' </summary>
    Private Sub ShuffleQ(ByRef shuffleArray As [Object]())

        rtn = ""
        QCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayQ
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                QCount += 1
            Next
            tbQ_Mixed.Text = rtn
            lblQcount.Content = QCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayR, tbR_Mixed and lblRcount.
    ''' </summary>
    Private Sub ShuffleR(ByRef shuffleArray As [Object]())

        rtn = ""
        RCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayR
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                RCount += 1
            Next
            tbR_Mixed.Text = rtn
            lblRcount.Content = RCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayS, tbS_Mixed and lblScount.
    ''' </summary>
    Private Sub ShuffleS(ByRef shuffleArray As [Object]())

        rtn = ""
        SCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayS
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                SCount += 1
            Next
            tbS_Mixed.Text = rtn
            lblScount.Content = SCount
        Next
    End Sub

    ''' <summary>
    ''' Same steps as ShuffleB for arrayT, tbT_Mixed and lblTcount.
    ''' </summary>
    Private Sub ShuffleT(ByRef shuffleArray As [Object]())

        rtn = ""
        TCount = 0
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In arrayT
                Console.WriteLine(element)
                rtn = rtn + element + vbNewLine
                TCount += 1
            Next
            tbT_Mixed.Text = rtn
            lblTcount.Content = TCount
        Next
    End Sub

    ''' <summary>
    ''' Reorders the passed array and writes ArrayMaster, one item per line, to tbMaster_Mixed. It
    ''' keeps no count and updates no label.
    ''' </summary>
    Private Sub ShuffleMaster(ByRef shuffleArray As [Object]())
        rtn = ""
        Dim k As Integer
        For k = 1 To 1 'amount of times thru loop
            Dim index As Integer, index2 As Integer
            'Shuffle all elements in the array. 
            For index = 0 To shuffleArray.Length - 1

                'Generate random indexes. 
                index2 = GetRandom(index, shuffleArray.Length)

                'Swap elements. 
                Dim temp = shuffleArray(index)
                shuffleArray(index) = shuffleArray(index2)
                shuffleArray(index2) = temp
            Next index
            'Display results. 
            For Each element As String In ArrayMaster
                Console.WriteLine(element)
                ' Same line-break rule as the lettered lists: the text ends with vbNewLine, and an
                ' empty ArrayMaster leaves the box empty.
                rtn = rtn + element + vbNewLine
            Next
            tbMaster_Mixed.Text = rtn
        Next
    End Sub
End Class
