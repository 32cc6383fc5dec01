Namespace MainModule
Friend Class StockInfo
    Private ChangeNotificationList As IO.StreamWriter = Nothing
    Private CurrentStockBeingWrittenToFile As IO.StreamWriter = Nothing
    Private NotificationFileName As String = Nothing
    Private StockSymbolReadFromList As IO.StreamReader = Nothing
    Private ReadPreviousFileName As IO.StreamReader = Nothing
    Private WritePreviousFileName As IO.StreamWriter
    Private Ask As String
    Private Bid As String
    Private Change, PercentageChange, Volume As String
    Private Company As String
    Private DayHigh, DayLow, Opening As String
    Private decChange As Decimal
    Private LastTradeDate, LastTradeTime As String
    Private NoPaint As Integer = 0
    Private objStockQuote As New clsStockQuote
    Private Quote As String
    Private RecordNumberString As String
    Private Symbol As String
    Const VolumeDataFileName As String = "Volume - Total & Average .txt"

    Private Sub StockInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Painting runs again while the loop calls DoEvents. This flag lets the whole run start
        ' only on the first paint.
        If NoPaint = 0 Then
            NoPaint = 1
            GetCurrentStockData()
        End If
    End Sub

    Sub GetCurrentStockData()
        '   This subroutine reads the Nasdaq and NYSE files, one record at a time, looking for a particular
        '   stock symbol. It then saves specific fields for the calendar year.
        Dim ColumnCounter As Integer
        Dim CurrentStockString As String
        Dim NumberOfDaysAgo As Integer
        Dim PreviousFileName As String
        Dim PreviousVolumeInteger As Integer
        Dim PreviousVolumeString As String
        Dim RecordBeingProcessed As String
        Dim RecordNumber, RunNumber As Integer
        ' Timer counts seconds since midnight, with fractions.
        Dim StartTime As Double = Timer
        Dim StartTimeString As String = Now

        CurrentStockString = ""
        PreviousFileName = ""
        PreviousVolumeString = Nothing
        RecordBeingProcessed = ""
        RecordNumber = 0

        Dim MainSentence As String
        Dim SumOfTheSquares As Long
        Dim TotalTime As Double
        Dim TotalVolumeFor10Days As Long = 0
        Dim TotalVolumeForThisDownload As Long = 0
        Dim VolumeFromDaysAgo(10) As Integer
        Dim VolumeFromThisRecord As Integer


        PrepareNecessaryFiles(ColumnCounter, CurrentStockString, NotificationFileName, PreviousFileName, RecordBeingProcessed, RunNumber)
        Do While StockSymbolReadFromList.Peek <> -1
            '          This is the main loop that processes ALL of the stock records for the current Symbol.
            TotalVolumeFor10Days = 0
            SumOfTheSquares = 0

            ExcludeRecordsNotTraded(RecordBeingProcessed)
            If RecordBeingProcessed Is Nothing Then Exit Do
            ' The fixed fields built below take 155 characters, plus Space(3), which makes 158. So
            ' this 600-character volume history, four runs of 150 characters each, lands at the
            ' same offset in the output as it had in the input.
            MainSentence = RecordBeingProcessed.Substring(158, 600)

            objStockQuote.Symbol = RecordBeingProcessed.Substring(10, 10).TrimEnd
            AssignCurrentStockValues()
            ' This lets the form repaint with the current symbol while the loop holds the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            ValidateOpeningAndVolume(VolumeFromThisRecord)

            TotalVolumeForThisDownload += VolumeFromThisRecord

            FillInFormWithCurrentStock()
            RecordNumber += 1
            RecordNumberString = Convert.ToString(RecordNumber)

            CurrentStockString = RecordNumberString.PadRight(10) & _
                                    Symbol.PadRight(10) & _
                                    Quote.PadLeft(10) & _
                                    LastTradeDate.PadLeft(15) & _
                                    LastTradeTime.PadLeft(10) & _
                                    PercentageChange.PadLeft(10) & _
                                    Bid.PadLeft(15) & _
                                    Ask.PadLeft(15) & _
                                    Opening.PadLeft(15) & _
                                    DayHigh.PadLeft(15) & _
                                    DayLow.PadLeft(15) & _
                                    Volume.PadLeft(15) & _
                                    Space(3) & _
                                    MainSentence & _
                                    Company.PadRight(43)

            ' ColumnCounter is passed by value here and again below, so both calls start at the
            ' first slot of this run's block. This read must come before the write, because the
            ' write shifts these values one slot older.
            ReadVolumeForLastTenDays(ColumnCounter, PreviousVolumeString, RecordBeingProcessed, PreviousVolumeInteger, NumberOfDaysAgo, SumOfTheSquares, TotalVolumeFor10Days, VolumeFromDaysAgo)
            AnalyzeChangeInVolume(NotificationFileName, SumOfTheSquares, TotalVolumeFor10Days, VolumeFromThisRecord)
            CreateAndWriteTheNewRecord(CurrentStockString, ColumnCounter, NumberOfDaysAgo, VolumeFromDaysAgo)
        Loop
        CalculateAndWriteCurrentVolumeData(RecordNumber, TotalVolumeForThisDownload)
        CloseFiles()
        TotalTime = (Timer - StartTime)
        PostToOperatingStatusFile(RunNumber, RecordNumberString, StartTime, TotalTime, StartTimeString)
        End
    End Sub

    Sub AnalyzeChangeInVolume(ByVal NotificationFileName As String, ByVal SumOfTheSquares As Long, ByVal TotalVolumeFor10Days As Long, ByRef VolumeFromThisRecord As Integer)
        '  This sub uses the SumOfTheSquares, Total Volume for the Last 10 days, Avg Volume, the delta and percentage delta between
        '      the Avg Volume and Current Volume, Standard Deviation and the Z Score. If the Z-Score is lower than -3 or
        '      higher than +3 than there is a statistically significant change in the Volume. In this case the percentage change
        '      in the Volume .
        Dim AverageVolume As Decimal = 0
        Dim ChangeInVolume As Integer = 0
        Dim PercentageChangeInVolume As String = Nothing
        Dim StandardDeviation As Decimal = 0
        Dim statString As String = Nothing
        Dim ZScore As Decimal = 0
        Dim zsString As String = Nothing

        ' The total is always divided by 10, however many of the slots held a number. For example,
        ' a total of 1,000,000 gives an average of 100,000. A volume of 150,000 then gives 50.000
        ' percent and is flagged.
        AverageVolume = (Convert.ToDecimal(TotalVolumeFor10Days) / 10)
        ChangeInVolume = Volume - Convert.ToDouble(AverageVolume)

        '   The AvgVol should never be 0. However I saw a Symbol where the Current Volume was zero. If the current 
        '      Volume is 0 than the Average is 0. And this causes a divide by zero. In the case below I set the 
        '      percentage change to zero without doing the divide.
        If AverageVolume <> 0 Then
            Dim DoubleCyneNia As Double = ((Volume / Convert.ToDouble(AverageVolume)) - 1) * 100
            PercentageChangeInVolume = DoubleCyneNia.ToString("n3")
        End If

        '    The decimal computation below does not allow a divide by zero. This can happen when the Volume for a stock is zero.
        StandardDeviation = Math.Sqrt(((SumOfTheSquares - (TotalVolumeFor10Days ^ 2 / 10)) / 9))
        If StandardDeviation <> 0 Then
            ZScore = ((Convert.ToDecimal(Volume) - (Convert.ToDecimal(TotalVolumeFor10Days) / 10)) / StandardDeviation)
        End If

        ' Only the percentage decides whether a line is written; the z score is only reported.
        ' When the average is 0 the percentage stays Nothing, which compares as 0, so nothing is
        ' written.
        If PercentageChangeInVolume <= -30 Or PercentageChangeInVolume >= 30 Then
            statString = Symbol.PadRight(10) & _
                            Volume.PadLeft(15) & _
                            AverageVolume.ToString("n1").PadLeft(15) & _
                            ChangeInVolume.ToString("n0").PadLeft(15) & _
                            PercentageChangeInVolume.PadLeft(15) & _
                            StandardDeviation.ToString("n0").PadLeft(15) & _
                            ZScore.ToString("n0").PadLeft(15)
            ' The file is appended to, one line per flagged symbol, after the header written in
            ' PrepareNecessaryFiles.
            My.Computer.FileSystem.WriteAllText(NotificationFileName, statString & vbCrLf, True)
        End If

    End Sub

    Sub AssignCurrentStockValues()
        Symbol = objStockQuote.Symbol
        Quote = objStockQuote.Quote
        LastTradeDate = objStockQuote.LastTradeDate
        LastTradeTime = objStockQuote.LastTradeTime
        Change = objStockQuote.Change
        DayHigh = objStockQuote.DayHigh
        DayLow = objStockQuote.DayLow
        Bid = objStockQuote.Bid
        Ask = objStockQuote.Ask
        Opening = objStockQuote.Opening
        Volume = objStockQuote.Volume
        PercentageChange = objStockQuote.PercentageChange
        Company = objStockQuote.Company
    End Sub
    Sub CalculateAndWriteCurrentVolumeData(ByVal RecordNumber, ByVal TotalVolumeForThisDownload)
        ' Append is False only on this first write, so each run replaces the file rather than
        ' adding to it.
        My.Computer.FileSystem.WriteAllText(VolumeDataFileName, "Total Market Volume" & vbCrLf, False)
        My.Computer.FileSystem.WriteAllText(VolumeDataFileName, (TotalVolumeForThisDownload & vbCrLf), True)
        My.Computer.FileSystem.WriteAllText(VolumeDataFileName, "Average Volume" & vbCrLf, True)
        ' This skips the average when no records were processed, which would otherwise divide by
        ' zero. \ is integer division, so 5,000,000 over 3 records writes 1666666.
        If RecordNumber <> 0 Then
            My.Computer.FileSystem.WriteAllText(VolumeDataFileName, (TotalVolumeForThisDownload \ RecordNumber), True)
        End If
    End Sub

    Sub CloseFiles()
        CurrentStockBeingWrittenToFile.Close()
        StockSymbolReadFromList.Close()
    End Sub

    Sub CreateAndWriteTheNewRecord(ByRef CurrentStockString As String, ByVal ColumnCounter As Integer, ByRef NumberOfDaysAgo As Integer, ByRef VolumeFromDaysAgo() As Integer)

        ' Slot 1 gets today's volume. Slots 2 to 10 get days 1 to 9 read from the input, so the
        ' oldest day drops off. Removing 12 characters and inserting a 12-character field keeps
        ' the record length, and so every later offset, unchanged.
        CurrentStockString = CurrentStockString.Remove(ColumnCounter - 1, 12)
        CurrentStockString = CurrentStockString.Insert(ColumnCounter - 1, Volume.PadLeft(12))

        ' Slots are 12 characters wide on a 15-character stride. For run 2, starting at column
        ' 309, they sit at 309, 324, ... 444, which are 1-based positions.
        For NumberOfDaysAgo = 1 To 9
            ColumnCounter += 15
            CurrentStockString = CurrentStockString.Remove(ColumnCounter - 1, 12)
            CurrentStockString = CurrentStockString.Insert(ColumnCounter - 1, VolumeFromDaysAgo(NumberOfDaysAgo).ToString("N0").PadLeft(12))
        Next
        CurrentStockBeingWrittenToFile.WriteLine(CurrentStockString)
    End Sub

    Sub ExcludeRecordsNotTraded(ByRef RecordBeingProcessed)
        '   This routine gets the next record from the current stock file. And check for records with a price of N/A. 
        Do
            ' This keeps reading until a line's three characters at offset 42 are not "N/A", or
            ' the file ends.
            ' Skipped lines are never written to the output.
            RecordBeingProcessed = StockSymbolReadFromList.ReadLine
        Loop While RecordBeingProcessed IsNot Nothing AndAlso RecordBeingProcessed.Substring(42, 3).TrimEnd = "N/A"
    End Sub

    Sub FillInFormWithCurrentStock()
        With Me
            .txtSymbol.Text = Symbol
            .txtPrice.Text = Quote
            .txtLastTrade.Text = LastTradeDate & " " & LastTradeTime
            .txtChange.Text = Change
            .txtPercentChange.Text = PercentageChange
            .txtBid.Text = Bid
            .txtAsk.Text = Ask
            .txtOpening.Text = Opening
            .txtHigh.Text = DayHigh
            .txtLow.Text = DayLow
            .txtVolume.Text = Volume
            .txtCompany.Text = Company
            '  Sometimes the change is indicated by N/A. This fix changes that to zero
            If Change = "N/A" Then
                objStockQuote.Change = CStr(0)
            End If
            decChange = CDec(objStockQuote.Change)
            If decChange > 0 Then
                .txtChange.ForeColor = Color.Green
                .txtPercentChange.ForeColor = Color.Green
            ElseIf decChange < 0 Then
                .txtChange.ForeColor = Color.Red
                .txtPercentChange.ForeColor = Color.Red
            Else
                .txtChange.ForeColor = Color.Black
                .txtPercentChange.ForeColor = Color.Black
            End If
        End With
    End Sub
    Sub PostToOperatingStatusFile(ByVal RunNumber As Integer, ByVal RecordNumberString As String, ByVal StartTime As Double, ByVal TotalTime As Double, ByVal StartTimeString As String)
        '  Post status to call program
        Dim ProgramStatusString As String
        Dim Minutes, Seconds As Double
        Dim SecondsString As String
        Dim ProgramStatusWriter As IO.StreamWriter = Nothing

        ' The log is appended to, one line per run.
        ProgramStatusWriter = IO.File.AppendText("LogFile.txt")

        '   This bit of code converts seconds to minutes and seconds.
        Minutes = Math.Floor(TotalTime / 60)      '   This finds the number of minutes with no REMAINDER.
        ' For example, 135.25 seconds gives 2 mins and 15.250 secs.
        Seconds = (TotalTime - (Minutes * 60))    '   This finds the remainder in seconds and milliseconds
        '   Use Seconds.toString("N3") to show 3 significant decimal places in a string of seconds
        SecondsString = Minutes.ToString.PadLeft(12) & " mins" & Seconds.ToString("N3").PadLeft(7) & " secs"

        ProgramStatusString = StartTimeString.PadRight(28) & RunNumber & _
                                RecordNumberString.PadLeft(20) & _
                                SecondsString

        ProgramStatusWriter.WriteLine(ProgramStatusString)
        ProgramStatusWriter.Close()
    End Sub
    Sub PrepareNecessaryFiles(ByRef ColumnCounter As Integer, ByRef CurrentStockString As String, ByRef NotificationFileName As String, ByRef PreviousFileName As String, ByRef RecordBeingProcessed As String, ByRef RunNumber As Integer)

        Dim TitleForThisRun As String = ""
        Dim FileNameFirstPart As String = ""
        Dim NotificationHeaderString As String = Nothing

        ' PreviousFileName.txt holds one line, the name of the last output file. That file is also
        ' the input for this run, so each run reads the record layout the previous run wrote.
        ReadPreviousFileName = IO.File.OpenText("PreviousFileName.txt")

        '   Open the PreviousFileName so that the Stock Symbols may be read from it. first read the name of the file that has
        '      the stock Symbols from the PreviousFileName file (the first file is the NYSE symbols and then Nasdaq).
        PreviousFileName = ReadPreviousFileName.ReadLine()
        ReadPreviousFileName.Close()

        SetRunNumberColumnCounter(RunNumber, PreviousFileName, ColumnCounter)

        '       Set up the file name that will be used for the output file and open that file for output.
        TitleForThisRun = Now.ToString
        ' The slash and the colon in the date text are not allowed in Windows file names.
        TitleForThisRun = TitleForThisRun.Replace("/", "-")
        TitleForThisRun = TitleForThisRun.Replace(":", "-")
        TitleForThisRun = "Volume - " & TitleForThisRun

        TitleForThisRun = RunNumber.ToString & " " & TitleForThisRun & "  .txt"

        ' Deleting the file and then appending leaves it holding only the new name, which the next
        ' run will read.
        Kill("PreviousFileName.txt")
        WritePreviousFileName = IO.File.AppendText("PreviousFileName.txt")
        WritePreviousFileName.WriteLine(TitleForThisRun)
        WritePreviousFileName.Close()

        ' The name ends in two spaces and ".txt". Removing " .txt" leaves one trailing space
        ' before " Change In Volume.txt".
        FileNameFirstPart = TitleForThisRun.Replace(" .txt", "")
        NotificationFileName = FileNameFirstPart & " Change In Volume.txt"

        NotificationHeaderString = "Symbol" & Space(13) & "Volume" & Space(6) & "Avg. Vol." & Space(9) & "CyneNia" _
            & Space(8) & "%CyneNia" & Space(7) & "StandDev" & Space(9) & "zScore" & vbCrLf
        My.Computer.FileSystem.WriteAllText(NotificationFileName, NotificationHeaderString, False)

        StockSymbolReadFromList = IO.File.OpenText(PreviousFileName)
        CurrentStockBeingWrittenToFile = IO.File.AppendText(TitleForThisRun)

        CurrentStockString = "Rec#".PadRight(10) & _
                                "Symbol".PadRight(10) & _
                                "Quote".PadLeft(10) & _
                                "LastTradeDate".PadLeft(15) & _
                                "TradeTime".PadLeft(10) & _
                                "% Change".PadLeft(10) & _
                                "Bid".PadLeft(15) & _
                                "Ask".PadLeft(15) & _
                                "Opening".PadLeft(15) & _
                                "DayHi".PadLeft(15) & _
                                "DayLow".PadLeft(15) & _
                                "Current Volume".PadLeft(15) & _
                                Space(9) & _
                                "First read of the day, 10:30 AM, for the last 10 days (most recent --> oldest).".PadRight(150) & _
                                "Second read of the day, 12:30 PM, for the last 10 days (most recent --> oldest).".PadRight(150) & _
                                "Third read of the day, 2:30 PM, for the last 10 days (most recent --> oldest).".PadRight(150) & _
                                "Fourth read of the day, 5:00 PM, for the last 10 days (most recent --> oldest).".PadRight(144) & _
                                "Company Name"

        CurrentStockBeingWrittenToFile.WriteLine(CurrentStockString)
        ' This reads the input's header line. The first ReadLine in ExcludeRecordsNotTraded
        ' replaces it, so the header is never treated as a stock.
        RecordBeingProcessed = StockSymbolReadFromList.ReadLine
        '   Create the output file and put the titles on it. Then start reading the input file(Set of symbols).
    End Sub
    Sub ReadVolumeForLastTenDays(ByVal ColumnCounter As Integer, ByRef PreviousVolumeString As String, ByRef RecordBeingProcessed As String, ByRef PreviousVolumeInteger As Integer, ByRef NumberOfDaysAgo As Integer, ByRef SumOfTheSquares As Long, ByRef TotalVolumeFor10Days As Long, ByRef VolumeFromDaysAgo() As Integer)
        '   Read the 10 previous volumes
        For NumberOfDaysAgo = 1 To 10
            ' ColumnCounter is 1-based, hence the - 1 for Substring. Commas and blanks are
            ' stripped so "1,234,567" becomes 1234567.
            PreviousVolumeString = RecordBeingProcessed.Substring(ColumnCounter - 1, 12)
            PreviousVolumeString = PreviousVolumeString.Trim     '   Trim the blanks out of the number.
            PreviousVolumeString = PreviousVolumeString.Replace(",", "")    '   Remove any commas from the text string.
            VolumeFromDaysAgo(NumberOfDaysAgo) = 0
            If IsNumeric(PreviousVolumeString) Then
                PreviousVolumeInteger = Convert.ToInt32(PreviousVolumeString)
                VolumeFromDaysAgo(NumberOfDaysAgo) = PreviousVolumeInteger
            End If
            TotalVolumeFor10Days += VolumeFromDaysAgo(NumberOfDaysAgo)
            ' ^ works in Double, so a single large volume is squared without Integer overflow. The
            ' result is then converted into the Long sum.
            SumOfTheSquares += VolumeFromDaysAgo(NumberOfDaysAgo) ^ 2

            ColumnCounter += 15
        Next
    End Sub

    Sub SetRunNumberColumnCounter(ByRef RunNumber As Integer, ByVal PreviousFileName As String, ByRef ColumnCounter As Integer)
        ' The first character of the previous output file name is its run number. Runs cycle 1, 2,
        ' 3, 4, 1, and each run owns one 150-character block. For example, run 1 starts at column
        ' 159 and run 4 at 159 + 3 * 150 = 609.
        RunNumber = Convert.ToInt16(PreviousFileName.Substring(0, 1))
        If RunNumber = 4 Then
            RunNumber = 1
        Else
            RunNumber = RunNumber + 1
        End If
        ColumnCounter = 159 + (RunNumber - 1) * 150
    End Sub

    Sub TestValueMessageBox()
        MsgBox("The values of the current stock are:" & vbCrLf & _
               "Symbol = " & Symbol & vbCrLf & _
                "Opening = " & Opening & vbCrLf & _
                "Quote =  " & Quote & vbCrLf & _
                "Last Trade Date = " & LastTradeDate & vbCrLf & _
                "Last Trade Time = " & LastTradeTime & vbCrLf & _
                "Change = " & Change & vbCrLf & _
                "Day High = " & DayHigh & vbCrLf & _
                "Day Low = " & DayLow & vbCrLf & _
                "Bid = " & Bid & vbCrLf & _
                "Ask = " & Ask & vbCrLf & _
                "Volume = " & Volume & vbCrLf & _
                "Percentage Change = " & PercentageChange & vbCrLf & _
                "Company = " & Company)
    End Sub

    Sub ValidateOpeningAndVolume(ByRef VolumeFromThisRecord)
        If objStockQuote.Opening = "N/A" Then
            Opening = Convert.ToString(0)
        End If
        If Not IsNumeric(objStockQuote.Volume) Then
            Volume = Convert.ToString(0)
            VolumeFromThisRecord = 0
        Else
            ' The commas must be removed before Convert.ToInt32, which rejects "1,234".
            VolumeFromThisRecord = (Convert.ToInt32(Volume.Replace(",", "")))
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub


End Class
End Namespace
