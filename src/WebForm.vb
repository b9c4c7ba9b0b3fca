''' <summary>
''' Logs in to a toll-usage web page through calls on wb with a stored user ID and password, fills
''' in its search form, and walks the result table month by month and page by page. On one path it
''' saves each row into the local ETCData table; on the other it ticks chosen rows and requests
''' certificates for them. ReadStart is the entry point and branches on AcquisitionType, and both
''' paths call Login, SelectCardType and SearchCondition in that order before paging. Every page
''' turn is a button click followed by ViewWait, which pumps messages until the page settles or
''' Settings.Instance.TimeOut passes. MeisaiAnalys parses each row and RegistMeisai stores it,
''' updating the counters and status fields that the owner form reads back through the properties,
''' and when settings allow, a route web service queried by GetKosokuJP supplies travel time and
''' distance.
''' </summary>
Public Class WebForm
    ''' <summary>
    ''' None marks success and ReadContinue a failure the user can simply retry (first month not
    ''' reached, or a site notice). ReadStop covers login, database and missing-certificate
    ''' failures, and ReadCancel comes only from GetMeisai when ReadCancelFlg is set.
    ''' </summary>
    Public Enum ReadResultTypes
        None
        ReadContinue
        ReadStop
        ReadCancel
    End Enum
    ''' <summary>
    ''' Chosen after each login by SelectCardType. Corprate changes the year index base in
    ''' SearchCondition, and Credit adds a fees SPAN that MeisaiAnalys must step over.
    ''' </summary>
    Public Enum CardTypes
        Credit
        Corprate
    End Enum
    ''' <summary>
    ''' ReadStart only tests for Acquistition, so every other value, SearchKosoku included, runs the
    ''' certificate path.
    ''' </summary>
    Public Enum AcquisitionTypes
        Acquistition
        Certificate
        SearchKosoku
    End Enum

    ''' <summary>
    ''' Starts as Credit and is overwritten by SelectCardType after login, before SearchCondition
    ''' and MeisaiAnalys read it.
    ''' </summary>
    Private m_CardType As CardTypes
    ''' <summary>
    ''' Number of m_ReadProgress increments in a full run of either Start_ method; ReadProgress
    ''' divides by it.
    ''' </summary>
    Const PROG_MAX As Integer = 3
    Private m_userID As String
    Private m_pass As String
    Private m_StartDate As DateTime
    Private m_EndDate As DateTime

    Private m_acquisitionType As AcquisitionTypes
    Private m_ReadComplete As Boolean
    Private m_ReadProgress As Integer
    Private m_ReadStatus As String
    ''' <summary>
    ''' Rows to request certificates for; Start_Certificate iterates it, so it must be set before
    ''' ReadStart on that path.
    ''' </summary>
    Private m_CertificateList As List(Of MeisaiStruct)

    ''' <summary>
    ''' NewRecord and OverlapRecord count inserts and updates and are zeroed only by the
    ''' constructor, so they add up across reads on one instance; DeleteSyncMathRecord overwrites
    ''' DeleteSyncRecord each time it runs.
    ''' </summary>
    Private m_NewRecord As Integer
    Private m_OverlapRecord As Integer
    Private m_DeleteSyncRecord As Integer
    ''' <summary>
    ''' Text rather than a number so it can hold the "****" fallback from GetReadTotalNum; cleared
    ''' at the start of each month.
    ''' </summary>
    Private m_ReadTotalNum As String
    ''' <summary>
    ''' Rows handled in the current month, including rows rejected as out of range; reset per month
    ''' in ReadAcquistition.
    ''' </summary>
    Private m_ReadCourseNum As Integer
    ''' <summary>
    ''' Polled before each element in GetMeisai, so setting it from outside stops the read with
    ''' ReadCancel at the next element.
    ''' </summary>
    Private m_ReadCancelFlg As Boolean

    Property UserID() As String
        Set(ByVal strIN As String)
            m_userID = strIN
        End Set
        Get
            Return m_userID
        End Get
    End Property
    Property Pass() As String
        Set(ByVal strIN As String)
            m_pass = strIN
        End Set
        Get
            Return m_pass
        End Get
    End Property
    Property StartDate() As DateTime
        Set(ByVal strIN As DateTime)
            m_StartDate = strIN
        End Set
        Get
            Return m_StartDate
        End Get
    End Property
    Property EndDate() As DateTime
        Set(ByVal strIN As DateTime)
            m_EndDate = strIN
        End Set
        Get
            Return m_EndDate
        End Get
    End Property
    Property AcquisitionType() As AcquisitionTypes
        Set(ByVal enumIN As AcquisitionTypes)
            m_acquisitionType = enumIN
        End Set
        Get
            Return m_acquisitionType
        End Get
    End Property
    ''' <summary>
    ''' Set True only by ReadAcquistition after its last month; nothing here sets it back to False
    ''' except the constructor.
    ''' </summary>
    Property ReadComplete() As Boolean
        Set(ByVal boolIN As Boolean)
            m_ReadComplete = boolIN
        End Set
        Get
            Return m_ReadComplete
        End Get
    End Property
    ''' <summary>
    ''' The / operator yields a Double, so nothing is truncated before the multiply; after two of
    ''' three steps, 2 / 3 * 100 = 66.67 and CInt rounds it to 67.
    ''' </summary>
    Public Function ReadProgress() As Integer
        Dim pct As Integer = CInt(m_ReadProgress / PROG_MAX * 100)
        Return pct
    End Function
    Property ReadStatus() As String
        Set(ByVal strIN As String)
            m_ReadStatus = strIN
        End Set
        Get
            Return m_ReadStatus
        End Get
    End Property
    Property CertificateList() As List(Of MeisaiStruct)
        Set(ByVal listIN As List(Of MeisaiStruct))
            m_CertificateList = listIN
        End Set
        Get
            Return m_CertificateList
        End Get
    End Property
    Property NewRecord() As Integer
        Set(ByVal intIN As Integer)
            m_NewRecord = intIN
        End Set
        Get
            Return m_NewRecord
        End Get
    End Property
    Property OverlapRecord() As Integer
        Set(ByVal intIN As Integer)
            m_OverlapRecord = intIN
        End Set
        Get
            Return m_OverlapRecord
        End Get
    End Property
    Property DeleteSyncRecord() As Integer
        Set(ByVal intIN As Integer)
            m_DeleteSyncRecord = intIN
        End Set
        Get
            Return m_DeleteSyncRecord
        End Get
    End Property
    Property ReadTotalNum() As String
        Set(ByVal strIN As String)
            m_ReadTotalNum = strIN
        End Set
        Get
            Return m_ReadTotalNum
        End Get
    End Property
    Property ReadCourseNum() As Integer
        Set(ByVal intIN As Integer)
            m_ReadCourseNum = intIN
        End Set
        Get
            Return m_ReadCourseNum
        End Get
    End Property
    Property ReadCancelFlg() As Boolean
        Set(ByVal boolIN As Boolean)
            m_ReadCancelFlg = boolIN
        End Set
        Get
            Return m_ReadCancelFlg
        End Get
    End Property
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' Gives the status text and counters empty or zero values before any read; StartDate,
        ' EndDate and CertificateList are left for the caller.
        m_userID = ""
        m_pass = ""
        m_CardType = CardTypes.Credit
        m_ReadComplete = False
        m_ReadProgress = 0
        m_NewRecord = 0
        m_OverlapRecord = 0
        m_DeleteSyncRecord = 0
        m_ReadTotalNum = ""
        m_ReadCourseNum = 0
        m_ReadCancelFlg = False

    End Sub

    ''' <summary>
    ''' Returns False when the login URL cannot be parsed or the loaded page title differs from the
    ''' expected one. True only means the credentials were typed and the submit button clicked,
    ''' because the resulting page is not checked here; on the acquisition path a site notice is
    ''' caught later by CheckAttention.
    ''' </summary>
    Public Function Login() As Boolean
        Try
            wb.Navigate(Settings.Instance.LoginURL)
        Catch ex As UriFormatException
            Return False
        End Try

        ' The title comparison needs the page fully loaded, so the wait must come first.
        ViewWait()
        If wb.Document.Title = "ＥＴＣ利用照会サービス" Then
            ' Each GetElementsByName(...)(0) assumes the field exists; if it is missing, the
            ' exception goes to the caller.
            wb.Document.All.GetElementsByName("risLoginId")(0).InnerText = m_userID
            wb.Document.All.GetElementsByName("risPassword")(0).InnerText = m_pass
            wb.Document.All.GetElementsByName("focusTarget")(0).InvokeMember("click")
            ' Waits for the page after login so the next step sees it rather than the login form.
            ViewWait()
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Pumps the message loop with Application.DoEvents so the page can load on this same thread,
    ''' until wb is idle and Complete. After Settings.Instance.TimeOut seconds it leaves without any
    ''' signal, so callers carry on with whatever page is present.
    ''' </summary>
    Private Sub ViewWait()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Application.DoEvents()
        While wb.IsBusy OrElse wb.ReadyState <> WebBrowserReadyState.Complete
            If sw.Elapsed.TotalSeconds > Settings.Instance.TimeOut Then
                Exit While
            End If

            Application.DoEvents()
        End While
        sw.Stop()
    End Sub

    ''' <summary>
    ''' Finds notices and headings by a literal substring search in the raw page source from
    ''' GetSorce rather than through the DOM.
    ''' </summary>
    Public Function SearchSorce(search As String) As Boolean
        Dim strSorce As String = GetSorce()
        If strSorce.IndexOf(search) > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads the whole document stream into bytes and decodes them with the encoding the document
    ''' reports, so Japanese search strings can match.
    ''' </summary>
    Private Function GetSorce() As String
        Dim bytes As Byte()
        ReDim bytes(CInt(wb.DocumentStream.Length))
        wb.DocumentStream.Read(bytes, 0, CInt(wb.DocumentStream.Length))
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(wb.Document.Encoding)
        Return encoding.GetString(bytes)

    End Function

    ''' <summary>
    ''' Sets select boxes by index, not by value. For a credit card, StartDate 2018-03-05 gives year
    ''' index 2018 - 2015 = 3, month 2 and day 4; a corporate card uses base 2016, so year index 2.
    ''' Every exception is swallowed, so a missing field leaves the form partly filled and
    ''' unsubmitted.
    ''' </summary>
    Public Sub SearchCondition(CardType As CardTypes)

        Try
            If CardType = CardTypes.Corprate Then
                wb.Document.All.GetElementsByName("fromYYYY")(0).SetAttribute("selectedIndex", (StartDate.Year - 2016).ToString())
                wb.Document.All.GetElementsByName("fromMM")(0).SetAttribute("selectedIndex", (StartDate.Month - 1).ToString())
                wb.Document.All.GetElementsByName("fromDD")(0).SetAttribute("selectedIndex", (StartDate.Day - 1).ToString())
                wb.Document.All.GetElementsByName("toYYYY")(0).SetAttribute("selectedIndex", (EndDate.Year - 2016).ToString())
                wb.Document.All.GetElementsByName("toMM")(0).SetAttribute("selectedIndex", (EndDate.Month - 1).ToString())
                wb.Document.All.GetElementsByName("toDD")(0).SetAttribute("selectedIndex", (EndDate.Day - 1).ToString())
            Else
                wb.Document.All.GetElementsByName("fromYYYY")(0).SetAttribute("selectedIndex", (StartDate.Year - 2015).ToString())
                wb.Document.All.GetElementsByName("fromMM")(0).SetAttribute("selectedIndex", (StartDate.Month - 1).ToString())
                wb.Document.All.GetElementsByName("fromDD")(0).SetAttribute("selectedIndex", (StartDate.Day - 1).ToString())
                wb.Document.All.GetElementsByName("toYYYY")(0).SetAttribute("selectedIndex", (EndDate.Year - 2015).ToString())
                wb.Document.All.GetElementsByName("toMM")(0).SetAttribute("selectedIndex", (EndDate.Month - 1).ToString())
                wb.Document.All.GetElementsByName("toDD")(0).SetAttribute("selectedIndex", (EndDate.Day - 1).ToString())
            End If
            ' Clicks the sokoKbn control and picks the first kuguriDay option, for both card
            ' types.
            wb.Document.All.GetElementsByName("sokoKbn")(0).InvokeMember("click")
            wb.Document.All.GetElementsByName("kuguriDay")(0).SetAttribute("selectedIndex", "0")

            ' Corporate pages click hyojiKbn; credit pages instead pick option index 9 of
            ' hyojiCnt.
            If CardType = CardTypes.Corprate Then
                wb.Document.All.GetElementsByName("hyojiKbn")(0).InvokeMember("click")
            Else
                wb.Document.All.GetElementsByName("hyojiCnt")(0).SetAttribute("selectedIndex", "9")
            End If

            ' Ticks every hyojiCard checkbox so that rows for all cards on the account are listed.
            For i As Integer = 0 To wb.Document.All.GetElementsByName("hyojiCard").Count - 1
                wb.Document.All.GetElementsByName("hyojiCard")(i).SetAttribute("checked", True.ToString())
            Next
            ' Submits and waits so the caller starts on the result page.
            wb.Document.All.GetElementsByName("focusTarget")(0).InvokeMember("click")
            ViewWait()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Dispatches on AcquisitionType; only Acquistition reads and stores rows.
    ''' </summary>
    Public Function ReadStart() As ReadResultTypes
        If m_acquisitionType = AcquisitionTypes.Acquistition Then
            Return Start_Acquistition()
        Else
            Return Start_Certificate()
        End If
    End Function

    ''' <summary>
    ''' Progress reaches 1 after login and card detection, 2 just before reading, and 3 whenever
    ''' ReadAcquistition returns None, ReadCancel or ReadStop. The ReadContinue exits leave it
    ''' lower.
    ''' </summary>
    Private Function Start_Acquistition() As ReadResultTypes
        Dim attentionMsg As String = ""

        m_ReadProgress = 0

        ' Each status change is pushed to the owner through ReadStatusUpdate.
        m_ReadStatus = " 【" & m_userID & "】ログイン中"
        ReadStatusUpdate()

        If (Me.Login() = False) Then
            ShowConnectError()
            Return ReadResultTypes.ReadStop
        End If

        SelectCardType()

        m_ReadProgress += 1
        m_ReadStatus = " 【" & m_userID & "】ETC利用データ読込中"
        ReadStatusUpdate()
        ' SearchCondition hides its own errors, so trouble shows up through CheckAttention or the
        ' paging that follows.
        SearchCondition(m_CardType)

        ' A site notice after the search is submitted appears as an element with class attention;
        ' its text is shown to the user.
        If CheckAttention(attentionMsg) Then
            ErrorCode.LastError = ErrorCode.ErrorType.WB_Login
            MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & System.Environment.NewLine &
            System.Environment.NewLine &
            "ユーザーID【" & m_userID & "】のETC利用データの読込に失敗しました。" & System.Environment.NewLine & attentionMsg,
            "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ReadResultTypes.ReadContinue
        End If

        m_ReadProgress += 1
        m_ReadStatus = " 【" & m_userID & "】ETC利用データ読込中"
        ReadStatusUpdate()
        Dim ret As ReadResultTypes = ReadAcquistition()
        ' ReadAcquistition returns ReadContinue only when the first month could not be reached, so
        ' the user is told to retry or raise the timeout.
        If ret = ReadResultTypes.ReadContinue Then
            MessageBox.Show("ユーザーID【" & m_userID & "】のETC利用データの読込に失敗しました。" & System.Environment.NewLine &
            "再度、「読込開始」を行ってください。" & System.Environment.NewLine &
            System.Environment.NewLine &
            "頻繁に失敗する場合は、オプションから「タイムアウト時間」を増やしてください。",
             "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return ReadResultTypes.ReadContinue
        End If

        ' Only a full, uncancelled read clears rows that this read did not see; a stop or cancel
        ' leaves the sync flags untouched.
        If ret = ReadResultTypes.None Then
            DeleteSyncMathRecord()
        End If
        m_ReadProgress += 1

        Return ret
    End Function

    ''' <summary>
    ''' The search heading in the source marks a corporate page. Otherwise the page is treated as
    ''' credit and the search-conditions link is clicked to reach the form; if no link matches,
    ''' SearchCondition works on the current page.
    ''' </summary>
    Private Sub SelectCardType()
        If SearchSorce(">利用明細検索<") = False Then
            m_CardType = CardTypes.Credit
            For i As Integer = 0 To wb.Document.GetElementsByTagName("a").Count - 1
                If wb.Document.GetElementsByTagName("a")(i).OuterText = "検索条件の指定" Then
                    wb.Document.GetElementsByTagName("a")(i).InvokeMember("click")
                    ViewWait()
                    Exit For
                End If
            Next

        Else
            m_CardType = CardTypes.Corprate
        End If
    End Sub

    ''' <summary>The error shown when the site's login fails: no connection.</summary>
    Private Sub ShowConnectError()
        ' The error kind must be set before GetErrorCode is read into the message.
        ErrorCode.LastError = ErrorCode.ErrorType.WB_Connect
        MessageBox.Show("エラーコード：" & ErrorCode.GetErrorCode & System.Environment.NewLine &
        System.Environment.NewLine &
        "ETC利用データの読込に失敗しました。" & System.Environment.NewLine &
        "インターネットに接続されているかご確認ください",
        "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Starts from the first month and reads forward. For each month it resets the per-month
    ''' counters and reads the total and rows unless the no-usage notice is present, then clicks
    ''' next page until that button is disabled, then moves on to the next month the same way.
    ''' Returns the first non-None result from GetMeisai; otherwise it sets ReadComplete and returns
    ''' None.
    ''' </summary>
    Private Function ReadAcquistition() As ReadResultTypes
        Dim IsLastPage As Boolean = False
        Dim IsLastMonth As Boolean = False

        ' Failing to reach the first month ends the read before any row is stored.
        If GotoFirstMonth() = ReadResultTypes.ReadContinue Then
            Return ReadResultTypes.ReadContinue
        End If

        Do
            m_ReadTotalNum = ""  '新しい月になるので初期化
            m_ReadCourseNum = 0  '新しい月になるので初期化
            Do
                If SearchSorce("当該月のご利用はありません。") = False Then

                    m_ReadTotalNum = GetReadTotalNum()
                    Dim ret As ReadResultTypes = GetMeisai()
                    If ret <> ReadResultTypes.None Then
                        Return ret
                    End If
                End If

                ' The notice is checked again because a month with no usage has no paging to
                ' follow.
                If SearchSorce("当該月のご利用はありません。") OrElse CheckNextPageDisable() Then
                    IsLastPage = True
                Else
                    IsLastPage = False
                    GotoNEXTPage()
                End If

            Loop Until IsLastPage

            ' The month loop ends only once the next-month button's markup contains disabled.
            If CheckNextMonthDisable() Then
                IsLastMonth = True
            Else
                IsLastMonth = False
                GotoNEXTMonth()
            End If

        Loop Until IsLastMonth

        m_ReadComplete = True

        Return ReadResultTypes.None
    End Function

    ''' <summary>
    ''' Looks only at the first two buttons: when the first one's markup lacks disabled, it clicks
    ''' the second once and waits. Any exception, such as fewer than two buttons, returns
    ''' ReadContinue.
    ''' </summary>
    Private Function GotoFirstMonth() As ReadResultTypes
        Try
            If wb.Document.GetElementsByTagName("button")(0).OuterHtml.IndexOf("disabled") < 0 Then
                wb.Document.GetElementsByTagName("button")(1).InvokeMember("click")
                ViewWait()
            End If

            Return ReadResultTypes.None

        Catch ex As Exception
            Return ReadResultTypes.ReadContinue
        End Try

    End Function

    ''' <summary>
    ''' Used before certificate searches. When an enabled &gt;&gt;翌月 button is found, it clicks the
    ''' button just before it; then, when an enabled 前頁&lt;&lt; button is found, it clicks the one
    ''' just after it. Each loop stops at its first match, and any exception gives ReadContinue,
    ''' which ReadCertificate ignores.
    ''' </summary>
    Private Function GotoLatestMonth() As ReadResultTypes
        Try

            Try

                For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                    If wb.Document.GetElementsByTagName("button")(i).OuterText = ">>翌月" AndAlso
                        wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") < 0 Then
                        wb.Document.GetElementsByTagName("button")(i - 1).InvokeMember("click")
                        ViewWait()
                        Exit For
                    End If
                Next
                For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                    If wb.Document.GetElementsByTagName("button")(i).OuterText = "前頁<<" AndAlso
                        wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") < 0 Then
                        wb.Document.GetElementsByTagName("button")(i + 1).InvokeMember("click")
                        ViewWait()
                        Exit For
                    End If
                Next

                Return ReadResultTypes.None

            Catch ex As Exception
                Return ReadResultTypes.ReadContinue
            End Try

        Catch ex As Exception
            Return ReadResultTypes.ReadContinue
        End Try
    End Function

    ''' <summary>
    ''' True only when the first &gt;&gt;翌月 button's markup contains disabled beyond position 0; a
    ''' missing button or an exception gives False.
    ''' </summary>
    Private Function CheckNextMonthDisable() As Boolean
        Try
            For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                If wb.Document.GetElementsByTagName("button")(i).OuterText = ">>翌月" Then
                    If wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The same test for the 前月&lt;&lt; button; ReadCertificate uses it to stop stepping back.
    ''' </summary>
    Private Function CheckLastMonthDisable() As Boolean
        Try
            For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                If wb.Document.GetElementsByTagName("button")(i).OuterText = "前月<<" Then
                    If wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The same test for the &gt;&gt;次頁 button; both read loops use it to end a month's paging.
    ''' </summary>
    Private Function CheckNextPageDisable() As Boolean
        Try
            For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                If wb.Document.GetElementsByTagName("button")(i).OuterText = ">>次頁" Then
                    If wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clicks the first &gt;&gt;翌月 button whose markup lacks disabled, then waits. When none
    ''' qualifies nothing happens, and errors are swallowed.
    ''' </summary>
    Private Sub GotoNEXTMonth()

        Try
            For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                If wb.Document.GetElementsByTagName("button")(i).OuterText = ">>翌月" Then
                    If wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") < 0 Then
                        wb.Document.GetElementsByTagName("button")(i).InvokeMember("click")
                        ViewWait()
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Same as GotoNEXTMonth, but for the 前月&lt;&lt; button.
    ''' </summary>
    Private Sub GotoLastMonth()
        Try
            For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                If wb.Document.GetElementsByTagName("button")(i).OuterText = "前月<<" Then
                    If wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") < 0 Then
                        wb.Document.GetElementsByTagName("button")(i).InvokeMember("click")
                        ViewWait()
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Same as GotoNEXTMonth, but for the &gt;&gt;次頁 button.
    ''' </summary>
    Private Sub GotoNEXTPage()
        Try
            For i As Integer = 0 To wb.Document.GetElementsByTagName("button").Count - 1
                If wb.Document.GetElementsByTagName("button")(i).OuterText = ">>次頁" Then
                    If wb.Document.GetElementsByTagName("button")(i).OuterHtml.IndexOf("disabled") < 0 Then
                        wb.Document.GetElementsByTagName("button")(i).InvokeMember("click")
                        ViewWait()
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Treats elements with class meisai or meisai_r as result rows, skipping any whose text
    ''' contains 対象. Rows within the date range are parsed and saved, and any save failure becomes
    ''' ReadStop. Every handled row, saved or not, bumps ReadCourseNum and pushes a status update.
    ''' </summary>
    Private Function GetMeisai() As ReadResultTypes
        Dim collection As System.Windows.Forms.HtmlElementCollection
        Dim Meisai As New MeisaiStruct


        collection = wb.Document.All
        For Each Element As System.Windows.Forms.HtmlElement In collection
            ' Checked before each element so a cancel works mid-page; rows already saved stay in
            ' the database.
            If m_ReadCancelFlg = True Then
                Return ReadResultTypes.ReadCancel
            End If

            If Element.GetAttribute("className") = "meisai" OrElse
                Element.GetAttribute("className") = "meisai_r" Then
                If Element.InnerText.IndexOf("対象") < 0 Then
                    ' A False result means the row's landing date is out of range, so it is not
                    ' saved.
                    If MeisaiAnalys(Element, Meisai) Then
                        Dim ret As ReadResultTypes = RegistMeisai(Meisai)
                        If ret <> ReadResultTypes.None Then
                            Return ReadResultTypes.ReadStop
                        End If
                    End If
                    m_ReadCourseNum += 1
                    ReadStatusUpdate()

                End If
            End If
        Next

        Return ReadResultTypes.None

    End Function
    Private Function MeisaiAnalys(he As HtmlElement, ByRef ms As MeisaiStruct) As Boolean
        Dim Meisaistr As String
        Dim strArray As String()
        Dim Delimitter As String() = {"<BR>"}
        Dim count As Integer

        count = 0
        ' The caller reuses one variable, so a new struct is needed to clear the previous row's
        ' values.
        ms = New MeisaiStruct
        ms.CertificateNo = he.GetElementsByTagName("input")(0).GetAttribute("value")
        '出発
        Try
            ' For example 2018/03/05<BR>08:15<BR>&nbsp; sets the date and time but leaves
            ' Departure unset, because &nbsp; marks an empty place name.
            Meisaistr = he.GetElementsByTagName("SPAN")(count).InnerHtml
            strArray = Meisaistr.Split(Delimitter, StringSplitOptions.None)
            If strArray.Count >= 3 Then
                ms.DepartDate = strArray(0)
                ms.DepartTime = strArray(1)
                If strArray(2) <> "&nbsp;" Then
                    ms.Departure = strArray(2)
                End If
            End If
        Catch ex As Exception
        End Try

        '到着
        count += 1
        Try
            Meisaistr = he.GetElementsByTagName("SPAN")(count).InnerHtml
            strArray = Meisaistr.Split(Delimitter, StringSplitOptions.None)
            If strArray.Count >= 3 Then
                ms.LandingDate = strArray(0)
                ms.LandingTime = strArray(1)
                If strArray(2) <> "&nbsp;" Then
                    ms.Landing = strArray(2)
                End If
            End If
        Catch ex As Exception
        End Try

        ' count now points at the charges SPAN.
        count += 1
        Dim departDateTime As DateTime
        ' The date and time text are joined and parsed; if parsing fails, the field stays at
        ' MinValue.
        If DateTime.TryParse(ms.DepartDate & " " & ms.DepartTime, departDateTime) Then
            ms.DepartDateTime = departDateTime
        End If

        Dim landingDateTime As DateTime
        If DateTime.TryParse(ms.LandingDate & " " & ms.LandingTime, landingDateTime) Then
            ms.LandingDateTime = landingDateTime
        End If

        ' The duration stays - unless both times parsed; 08:15 to 09:40 gives 01:25.
        ms.RequiredTime = "-"
        If ms.DepartDateTime <> DateTime.MinValue AndAlso ms.LandingDateTime <> DateTime.MinValue Then
            Dim requiredTime As TimeSpan = ms.LandingDateTime.Subtract(ms.DepartDateTime)
            ms.RequiredTime = requiredTime.ToString("hh\:mm")
        End If

        ' Rejects the row when its landing date, as short date text, sorts before StartDate or
        ' after EndDate; RegistMeisai repeats the same test.
        If m_StartDate.ToShortDateString() > ms.LandingDateTime.ToShortDateString() OrElse
                m_EndDate.ToShortDateString() < ms.LandingDateTime.ToShortDateString() Then
            Return False
        End If

        '料金
        Try
            ' The parts are original, discount and toll amounts in that order. Brackets are
            ' trimmed so (1200) becomes 1200, and blank or unparsable text becomes 0.
            Meisaistr = he.GetElementsByTagName("SPAN")(count).InnerHtml
            strArray = Meisaistr.Split(Delimitter, StringSplitOptions.None)
            If strArray.Count >= 3 Then
                Try
                    If strArray(0).Trim = "" Then
                        ms.ChargeOriginal = 0.0
                    Else
                        ms.ChargeOriginal = CDec(strArray(0).Trim("(", ")"))
                    End If
                Catch ex As Exception
                    ms.ChargeOriginal = 0.0
                End Try

                Try
                    If strArray(1).Trim = "" Then
                        ms.ChargeDiscount = 0.0
                    Else
                        ms.ChargeDiscount = CDec(strArray(1).Trim("(", ")"))
                    End If
                Catch ex As Exception
                    ms.ChargeDiscount = 0.0
                End Try

                Try
                    If strArray(2).Trim = "" Then
                        ms.ChargeToll = 0.0
                    Else
                        ms.ChargeToll = CDec(strArray(2).Trim("(", ")"))
                    End If
                Catch ex As Exception
                    ms.ChargeToll = 0.0
                End Try
            End If
        Catch ex As Exception
        End Try
        ' An original amount below the toll is raised to it (blank 0 against 800 gives 800), and
        ' SearchOverlapIC later matches route tolls against this value.
        If ms.ChargeOriginal < ms.ChargeToll Then
            ms.ChargeOriginal = ms.ChargeToll
        End If
        count += 1

        ' Only credit rows carry a fees SPAN, so count advances here only for credit; on corporate
        ' rows the vehicle section follows the charges directly.
        If m_CardType = CardTypes.Credit Then
            '手数料
            Try
                Meisaistr = he.GetElementsByTagName("SPAN")(count).InnerHtml
                strArray = Meisaistr.Split(Delimitter, StringSplitOptions.None)
                If strArray.Count >= 3 Then
                    Try
                        ms.ApplicationFee1 = CDec(strArray(0).Trim("(", ")"))
                    Catch ex As Exception
                        ms.ApplicationFee1 = 0.0
                    End Try

                    Try
                        ms.ApplicationFee2 = CDec(strArray(1).Trim("(", ")"))
                    Catch ex As Exception
                        ms.ApplicationFee2 = 0.0
                    End Try

                    Try
                        ms.ApplicationFee3 = CDec(strArray(2).Trim("(", ")"))
                    Catch ex As Exception
                        ms.ApplicationFee3 = 0.0
                    End Try

                End If
            Catch ex As Exception
            End Try

            count += 1
        End If

        '車両
        Try
            ' The parts are vehicle type, vehicle number and card number. The search key trims
            ' asterisks from both ends, so ****1234 becomes 1234.
            Meisaistr = he.GetElementsByTagName("SPAN")(count).InnerHtml
            strArray = Meisaistr.Split(Delimitter, StringSplitOptions.None)
            If strArray.Count >= 3 Then
                ms.VehicleType = strArray(0)
                ms.VehicleNo = strArray(1)
                ms.CardNo = strArray(2)
                ms.CardNo_Search = ms.CardNo.Trim("*")
            End If
        Catch ex As Exception
        End Try
        count += 1

        '備考
        Try
            ' A remark of &nbsp; becomes empty; otherwise each part is appended after a space, so
            ' parts A and B give " A B".
            Meisaistr = he.GetElementsByTagName("SPAN")(count).InnerHtml
            strArray = Meisaistr.Split(Delimitter, StringSplitOptions.None)
            If strArray(0) = "&nbsp;" Then
                ms.Remarks = ""
            Else
                For i As Integer = 0 To strArray.Count - 1
                    ms.Remarks = ms.Remarks & " " & strArray(i)
                Next
            End If
        Catch ex As Exception
        End Try

        '標記
        Dim IndicationTime As String = ""
        Dim IndicationDistance As String = ""
        ' Route lookup runs only when enabled in settings and never for out-of-range rows, which
        ' returned above.
        If Settings.Instance.IndicationViewType = IndicationViewTypes.View_Enable Then
            ' A route service that fails leaves the "-" values GetIndication starts with.
            Try
                GetIndication(ms, IndicationTime, IndicationDistance)
            Catch ex As Exception
            End Try
            ms.IndicationTime = IndicationTime
            ms.IndicationDistance = IndicationDistance
        End If

        Return True
    End Function
    ''' <summary>
    ''' Sets Credit when 後納料金 appears beyond position 0 of the page source, and Corprate otherwise.
    ''' </summary>
    Private Sub SetFormatType()
        Dim html = GetSorce
        If html.IndexOf("後納料金") > 0 Then
            m_CardType = CardTypes.Credit
        Else
            m_CardType = CardTypes.Corprate
        End If

    End Sub

    ''' <summary>
    ''' Keys a row on CertificateNo among rows with Fg = 0. An existing row is only updated (NewRead
    ''' True, ReadSyncFg False, fresh route values) and counted in OverlapRecord. A new row gets a
    ''' driver name from Driver, is inserted, and is counted in NewRecord. Errors in the existence
    ''' check, update or insert show the message and return ReadStop.
    ''' </summary>
    Private Function RegistMeisai(ms As MeisaiStruct) As ReadResultTypes
        ' The name kept when no Driver row matches.
        Dim DriverName As String = "未登録"
        Dim DriverNoSearch As Boolean = True
        Dim MeisaiExist As Boolean = False
        Dim SqlCmd As String

        If m_StartDate.ToShortDateString() > ms.LandingDateTime.ToShortDateString() OrElse
            m_EndDate.ToShortDateString() < ms.LandingDateTime.ToShortDateString() Then
            Return ReadResultTypes.None
        End If

        SqlCmd = "SELECT ETCData.CertificateNo From ETCData " &
                 "WHERE (((ETCData.CertificateNo)=?) AND ((ETCData.Fg)=0));"

        Try
            Dim OleDbComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SqlCmd, Common.LocalCn)
            ' OleDb binds ? placeholders by position, so the AddWithValue calls must follow the
            ' placeholder order in the SQL text; the names passed are not used to match.
            OleDbComm.Parameters.AddWithValue("?", If(ms.CertificateNo, ""))
            Dim OleDbRead As System.Data.OleDb.OleDbDataReader = OleDbComm.ExecuteReader

            MeisaiExist = OleDbRead.HasRows

            OleDbRead.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Return ReadResultTypes.ReadStop
        End Try


        If MeisaiExist = True Then

            ' True and False are concatenated into the SQL as literal text for the engine to read.
            SqlCmd = "UPDATE ETCData " &
                     "SET ETCData.NewRead = " & True & ",ETCData.ReadSyncFg = " & False & ",IndicationTime=?,IndicationDistance=? " &
                     "WHERE (((ETCData.CertificateNo)=?) AND ((ETCData.Fg)=0));"
            Try
                Dim OleDbComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SqlCmd, Common.LocalCn)
                OleDbComm.Parameters.AddWithValue("?", If(ms.IndicationTime, ""))
                OleDbComm.Parameters.AddWithValue("?", If(ms.IndicationDistance, ""))
                OleDbComm.Parameters.AddWithValue("?", If(ms.CertificateNo, ""))
                OleDbComm.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "ETC Reborn")
                Return ReadResultTypes.ReadStop
            End Try

            m_OverlapRecord += 1
            Return ReadResultTypes.None
        End If

        ' With a vehicle number, every driver for that vehicle is read. Each row overwrites
        ' DriverName, so the result is the first row whose CardNo contains CardNo_Search, or else
        ' the last row read.
        If ms.VehicleNo <> "" Then

            SqlCmd = "SELECT Driver.DriverName, Driver.VehicleNo, Driver.CardNo From Driver " &
                    "WHERE (((Driver.VehicleNo)=?) AND ((Driver.Fg)=0));"
            Dim OleDbComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SqlCmd, Common.LocalCn)
            OleDbComm.Parameters.AddWithValue("?", ms.VehicleNo)
            Dim OleDbRead As System.Data.OleDb.OleDbDataReader = OleDbComm.ExecuteReader
            If OleDbRead.HasRows Then
                While OleDbRead.Read
                    If DriverNoSearch Then
                        DriverName = OleDbRead.Item("DriverName").ToString
                    End If
                    If OleDbRead.Item("CardNo").ToString.Contains(ms.CardNo_Search) Then
                        DriverName = OleDbRead.Item("DriverName").ToString
                        Exit While
                    End If
                End While

            End If

            OleDbRead.Close()

        Else

            ' Without a vehicle number, the card key is matched as a substring through Like %key%,
            ' and the first matching driver is taken.
            SqlCmd = "SELECT Driver.DriverName From Driver " &
                    "WHERE (((Driver.CardNo) Like ?) AND ((Driver.Fg)=0));"
            Dim OleDbComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SqlCmd, Common.LocalCn)
            OleDbComm.Parameters.AddWithValue("?", "%" & ms.CardNo_Search.ToString & "%")
            Dim OleDbRead As System.Data.OleDb.OleDbDataReader = OleDbComm.ExecuteReader
            If OleDbRead.HasRows = False Then
                DriverName = "未登録"
            Else
                OleDbRead.Read()
                DriverName = OleDbRead.Item("DriverName").ToString
            End If
            OleDbRead.Close()

        End If

        ' The charges and both DateTimes go into the SQL text as literals, the dates inside #
        ' delimiters. DemandType is fixed at 2 and NexcoID takes the user ID, and the sixteen ?
        ' placeholders are filled below in the same order.
        SqlCmd = "INSERT INTO ETCData(VehicleNo, DriverName, CardNo, DepartDate, DepartTime, Departure, LandingDate, LandingTime, Landing, VehicleType , ChargeOriginal, ChargeDiscount, ChargeToll, Remarks, CertificateNo, NexcoID,NewRead,DemandType , DepartDateTime, LandingDateTime , RequiredTime,ReadSyncFg,IndicationTime,IndicationDistance)" &
        "VALUES(?,?,?,?,?,?,?,?,?  ,?,'" & ms.ChargeOriginal & "','" & ms.ChargeDiscount & "','" & ms.ChargeToll & "',?,?,?," & True & "," & 2 & " , #" & ms.DepartDateTime & "#,#" & ms.LandingDateTime & "#,?," & False & ",?,? );"

        Try
            Dim OleDbComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SqlCmd, Common.LocalCn)
            ' Null string fields are sent as empty strings.
            OleDbComm.Parameters.AddWithValue("?", If(ms.VehicleNo, ""))
            OleDbComm.Parameters.AddWithValue("?", If(DriverName, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.CardNo, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.DepartDate, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.DepartTime, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.Departure, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.LandingDate, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.LandingTime, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.Landing, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.VehicleType, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.Remarks, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.CertificateNo, ""))
            OleDbComm.Parameters.AddWithValue("?", If(m_userID, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.RequiredTime, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.IndicationTime, ""))
            OleDbComm.Parameters.AddWithValue("?", If(ms.IndicationDistance, ""))
            OleDbComm.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ETC Reborn")
            Return ReadResultTypes.ReadStop
        End Try

        m_NewRecord += 1

        Return ReadResultTypes.None
    End Function
    ''' <summary>
    ''' Login, card detection and search run as on the acquisition path. It then finds and ticks
    ''' each row in CertificateList and clicks the issue button once for all of them. The first row
    ''' not found stops with ReadStop before anything is issued. Status text is set here but never
    ''' pushed through ReadStatusUpdate.
    ''' </summary>
    Private Function Start_Certificate() As ReadResultTypes

        m_ReadProgress = 0

        m_ReadStatus = "ログイン中"
        If (Me.Login() = False) Then
            ShowConnectError()
            Return ReadResultTypes.ReadStop
        End If

        m_ReadProgress += 1

        m_ReadStatus = "条件設定"
        SelectCardType()
        SearchCondition(m_CardType)

        m_ReadProgress += 1

        m_ReadStatus = "ETC利用データ読込中"
        For i As Integer = 0 To m_CertificateList.Count - 1
            If ReadCertificate(m_CertificateList.Item(i)) = False Then
                MessageBox.Show("ETC利用データが見つからないため、利用証明書の発行ができませんでした。" & System.Environment.NewLine &
                    "ETC利用データが更新されている場合があるため、再度、【" & m_CertificateList.Item(i).LandingDate & "】のETC利用データを読込してください。",
                    "ETC Reborn", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ReadResultTypes.ReadStop
            End If
        Next

        ' Reached only after every listed row has been ticked.
        OutCertificate()

        m_ReadProgress += 1

        Return ReadResultTypes.None

    End Function
    ''' <summary>
    ''' Searches backwards in time for one row: starting from the month GotoLatestMonth reaches, it
    ''' pages through each month and then steps to the previous month until that button is disabled.
    ''' Returns True on the first page holding the row, leaving that page shown with the row ticked.
    ''' </summary>
    Private Function ReadCertificate(Certificate As MeisaiStruct) As Boolean
        Dim IsLastPage As Boolean = False
        Dim IsLastMonth As Boolean = False

        ' Its result is ignored; the search starts from whatever month is then shown.
        GotoLatestMonth()

        Do
            Do
                If SearchSorce("当該月のご利用はありません。") = False Then
                    If (SearchMeisai(Certificate)) Then
                        Return True
                    End If
                End If

                If SearchSorce("当該月のご利用はありません。") OrElse CheckNextPageDisable() Then
                    IsLastPage = True
                Else
                    IsLastPage = False
                    GotoNEXTPage()
                End If

            Loop Until IsLastPage

            ' Moves back one month at a time, the opposite direction to ReadAcquistition.
            If CheckLastMonthDisable() Then
                IsLastMonth = True
            Else
                IsLastMonth = False
                GotoLastMonth()
            End If

        Loop Until IsLastMonth
        Return False

    End Function


    ''' <summary>
    ''' Uses the same row filter as GetMeisai, matches on the value of each row's first input, and
    ''' sets that input checked.
    ''' </summary>
    Private Function SearchMeisai(Certificate As MeisaiStruct) As Boolean
        Dim collection As System.Windows.Forms.HtmlElementCollection
        Dim Meisai As MeisaiStruct


        collection = wb.Document.All
        For Each Element As System.Windows.Forms.HtmlElement In collection
            If Element.GetAttribute("className") = "meisai" OrElse
                Element.GetAttribute("className") = "meisai_r" Then
                If Element.InnerText.IndexOf("対象") < 0 Then
                    Meisai.CertificateNo = Element.GetElementsByTagName("input")(0).GetAttribute("value")
                    If Certificate.CertificateNo = Meisai.CertificateNo Then
                        Element.GetElementsByTagName("input")(0).SetAttribute("checked", True.ToString)
                        Return True
                    End If
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Clicks the first input whose markup contains 利用証明書発行 beyond position 0. ViewWait runs even
    ''' when no input matched.
    ''' </summary>
    Private Sub OutCertificate()

        For i As Integer = 0 To wb.Document.GetElementsByTagName("input").Count - 1
            If wb.Document.GetElementsByTagName("input")(i).OuterHtml.IndexOf("利用証明書発行") > 0 Then
                wb.Document.GetElementsByTagName("input")(i).InvokeMember("click")
                Exit For
            End If
        Next
        ViewWait()

    End Sub

    ''' <summary>
    ''' Returns True with the text of the first element whose class is exactly attention;
    ''' attentionMsg is left untouched when there is none.
    ''' </summary>
    Private Function CheckAttention(ByRef attentionMsg As String) As Boolean
        Dim collection As System.Windows.Forms.HtmlElementCollection


        collection = wb.Document.All
        For Each Element As System.Windows.Forms.HtmlElement In collection
            If Element.GetAttribute("className") = "attention" Then
                attentionMsg = Element.InnerText
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' RegistMeisai clears ReadSyncFg on every row it inserts or updates, so a row of this user
    ''' keeps True only if this read did not touch it. Those rows with Fg = 0 are counted into
    ''' DeleteSyncRecord and then marked Fg = 1. A failed count returns before the update, and a
    ''' failed update is ignored.
    ''' </summary>
    Private Sub DeleteSyncMathRecord()
        Dim SqlCmd As String
        Dim dt As DataTable
        Dim da As OleDb.OleDbDataAdapter

        SqlCmd = "SELECT ETCData.[No] From ETCData " & _
                 "WHERE (((ETCData.ReadSyncFg)=" & True & ") AND ((ETCData.NexcoID)=?) AND ((ETCData.Fg)=0));"

        da = New OleDb.OleDbDataAdapter(SqlCmd, Common.LocalCn)
        da.SelectCommand.Parameters.AddWithValue("?", If(m_userID, ""))
        dt = New DataTable

        Try
            da.Fill(dt)
        Catch ex As Exception
            Return
        End Try

        m_DeleteSyncRecord = dt.Rows.Count
        dt.Dispose()
        da.Dispose()

        ' The update has no Fg filter, so rows already at Fg = 1 are set again without changing
        ' the count taken above.
        SqlCmd = "UPDATE ETCData " & _
             "SET ETCData.Fg = 1 " & _
             "WHERE (((ETCData.ReadSyncFg)=" & True & ") AND ((ETCData.NexcoID)=?));"
        Try
            Dim OleDbComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(SqlCmd, Common.LocalCn)
            OleDbComm.Parameters.AddWithValue("?", If(m_userID, ""))
            OleDbComm.ExecuteNonQuery()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Takes the number between 全 and the next 件 in the info header's text, so 全25件中 gives 25. When
    ''' the header is absent, or 全 is missing and the search throws, it returns ****.
    ''' </summary>
    Private Function GetReadTotalNum() As String
        Dim allcnt As Integer
        Dim kencnt As Integer
        Dim strNum As String
        Dim html As String = ""
        Dim collection As System.Windows.Forms.HtmlElementCollection = wb.Document.All

        Try
            For Each Element As System.Windows.Forms.HtmlElement In collection
                If Element.GetAttribute("className") = "meisaiinfo_top meisaiinfo_left meisaiinfo_right" Then
                    html = Element.InnerText
                    allcnt = html.IndexOf("全")
                    kencnt = html.IndexOf("件", allcnt)
                    strNum = html.Substring(allcnt + 1, kencnt - allcnt - 1)
                    Return strNum
                End If
            Next

            Return "****"
        Catch ex As Exception
            Return "****"
        End Try
    End Function

    ''' <summary>
    ''' Calls the owner only when it is a Form named ETCReadForm; errors are swallowed so a status
    ''' update never stops a read.
    ''' </summary>
    Private Sub ReadStatusUpdate()
        Try
            If TypeOf Me.Owner Is Form Then
                If Me.Owner.Name = "ETCReadForm" Then
                    CType(Me.Owner, ETCReadForm).ReadStatusUpdate()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Sets both outputs to - first and changes them only when a route is found. Rows with no
    ''' duration, a duration at or below 00:00, or a missing place name are skipped. A Status of
    ''' NotEnd passes the candidate ICs to SearchOverlapIC; any other status reads the first route
    ''' in the reply.
    ''' </summary>
    Private Sub GetIndication(ms As MeisaiStruct, ByRef IndicationTime As String, ByRef IndicationDistance As String)
        Dim result As XDocument
        Dim element As XElement

        IndicationTime = "-"
        IndicationDistance = "-"
        If ms.RequiredTime = "" OrElse ms.RequiredTime <= "00:00" Then Return  '時間が設定されていない
        If ms.Departure = "" OrElse ms.Landing = "" Then Return '出発または到着地がない

        result = GetKosokuJP(ms.Departure, ms.Landing, ms.VehicleType)
        ' An empty Result element means no data came back, so the outputs stay -.
        If result.Document.Element("Result").Value = "" Then Return 'データが取れない場合
        If result.Document.Element("Result").Element("Status").Value = "NotEnd" Then  '起終点が同じでない場合
            '一つ一つICを入れ替えて調べる
            element = SearchOverlapIC(result, ms)
            If element IsNot Nothing Then
                GetIndicationElement(element, IndicationTime, IndicationDistance)
            End If
        Else '起終点が同じ場合
            GetIndicationElement(result, IndicationTime, IndicationDistance)
        End If

    End Sub
    ''' <summary>
    ''' Reads the first Route's Summary. TotalTime in minutes becomes hh:mm (95 gives 01:35), and
    ''' TotalLength is kept as number text; values that do not parse leave the - from GetIndication.
    ''' </summary>
    Private Sub GetIndicationElement(doc As XDocument, ByRef IndicationTime As String, ByRef IndicationDistance As String)

        Dim retStr As String = doc.Document.Element("Result").Element("Routes").Element("Route").Element("Summary").Element("TotalTime").Value
        Dim itime As Integer
        If Integer.TryParse(retStr, itime) Then
            IndicationTime = New TimeSpan(0, itime, 0).ToString("hh\:mm")
        End If

        retStr = doc.Document.Element("Result").Element("Routes").Element("Route").Element("Summary").Element("TotalLength").Value
        Dim idistance As Double
        If Double.TryParse(retStr, idistance) Then
            IndicationDistance = idistance.ToString
        End If

    End Sub

    ''' <summary>
    ''' The same conversion for a Route element already chosen by SearchOverlapIC.
    ''' </summary>
    Private Sub GetIndicationElement(elem As XElement, ByRef IndicationTime As String, ByRef IndicationDistance As String)

        Dim retStr As String = elem.Element("Summary").Element("TotalTime").Value
        Dim itime As Integer
        If Integer.TryParse(retStr, itime) Then
            IndicationTime = New TimeSpan(0, itime, 0).ToString("hh\:mm")
        End If

        retStr = elem.Element("Summary").Element("TotalLength").Value
        Dim idistance As Double
        If Double.TryParse(retStr, idistance) Then
            IndicationDistance = idistance.ToString
        End If

    End Sub
    ''' <summary>
    ''' Tries every FromICs × ToICs pair in document order with one service request each, so 3 and 4
    ''' candidates can cost 12 requests. For each reply with Status End, it returns the first Route
    ''' whose TotalToll equals ChargeOriginal, and Nothing when no pair matches.
    ''' </summary>
    Private Function SearchOverlapIC(doc As XDocument, ms As MeisaiStruct) As XElement
        Dim fromICs As IEnumerable(Of XElement) = doc.Document.Element("Result").Element("FromICs").Elements("IC")
        Dim toICs As IEnumerable(Of XElement) = doc.Document.Element("Result").Element("ToICs").Elements("IC")
        Dim result As XDocument
        Dim RouteElements As IEnumerable(Of XElement)

        For Each fromIC As XElement In fromICs
            For Each toIC As XElement In toICs
                result = GetKosokuJP(fromIC.Value, toIC.Value, ms.VehicleType)
                If result.Document.Element("Result").Value = "" Then
                    Continue For
                End If
                If result.Document.Element("Result").Element("Status").Value = "End" Then
                    RouteElements = result.Document.Element("Result").Element("Routes").Elements("Route")
                    '探した値段が一致するRoutes/Route要素があればそれを取得する
                    For Each RouteElement As XElement In RouteElements
                        ' CDec throws on non-numeric toll text; the exception leaves this method
                        ' and reaches the Try around GetIndication in MeisaiAnalys.
                        If ms.ChargeOriginal = CDec(RouteElement.Element("Summary").Element("TotalToll").Value) Then
                            Return RouteElement
                        End If
                    Next
                End If
            Next
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Maps vehicle type codes 1 to 5 onto the service's class names, and any other code sends an
    ''' empty class. Results are sorted by distance and each value is URL-encoded. XDocument.Load
    ''' fetches and parses the reply synchronously, so network or parse errors pass to the caller.
    ''' </summary>
    Private Function GetKosokuJP(Departure As String, Landing As String, ViehicleType As String) As XDocument
        Dim VehicleStr As String = ""
        Dim doc As XDocument
        Dim SortBy As String = ""

        Select Case ViehicleType
            Case "1"
                VehicleStr = "普通車"
            Case "2"
                VehicleStr = "大型車"
            Case "3"
                VehicleStr = "特大車"
            Case "4"
                VehicleStr = "中型車"
            Case "5"
                VehicleStr = "軽自動車"
        End Select
        SortBy = "距離"
        doc = XDocument.Load("http://kosoku.jp/api/route.php?f=" & System.Web.HttpUtility.UrlEncode(Departure) & "&t=" & System.Web.HttpUtility.UrlEncode(Landing) & "&c=" & System.Web.HttpUtility.UrlEncode(VehicleStr) & "&sortBy=" & System.Web.HttpUtility.UrlEncode(SortBy))

        Return doc
    End Function
End Class
