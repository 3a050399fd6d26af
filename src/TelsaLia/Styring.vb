' A Windows Forms screen for maintaining the records of the keyed file AM0065P, shown in a grid
' through the in-memory file MemLEYFI. On load the form opens the database and both disk files.
' LoadGrid then reads AM0065P sequentially, fills a blank ANNAFN from IN0000P when that file
' opened, and writes each record as a numbered row into MemLEYFI, whose table is bound to
' dataGridLEYFI. The search box, the menu items, the panel buttons and a double-click all work the
' same way: they position AM0065P by user key, read or change records, and reload the grid. All
' record data passes through the form's AN, IN and m fields, because the nested file classes copy
' these fields into their row buffers before writes and back out after reads. Error, end-of-file
' and not-found results are read back from thread-local named data slots and combined with
' per-call error characters and the Indicator array.
Imports System.Threading
Imports Microsoft.Win32
Imports ASNA.VisualRPG.Runtime


Namespace TelsaLia
Partial Public Class Styring

#Region " Main() method "
    ''' <summary>
    ''' Windows Forms requires the single-threaded apartment on the UI thread, so the entry point
    ''' carries STAThread.
    ''' </summary>
    <System.STAThread()>
    Public Shared Sub Main()
        ' Visual styles and the text-rendering default must be set before any window is created,
        ' so both calls come before the form is constructed.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New Styring())
    End Sub
#End Region

#Region " Global statements "
    ''' <summary>
    ''' One character per indicator, indexes 0 to 99. Each starts as "0", and the properties below
    ''' treat "1" as on. The whole array is passed to the Update and Write calls.
    ''' </summary>
    Protected Indicator As Char() ' 100 indicators
    Protected IndicatorLR As Char = "0"c
    Protected IndicatorRT As Char = "0"c

    ''' <summary>
    ''' The connection both disk files open through. It is created in InitialState and opened in
    ''' MainForm_Load before either file.
    ''' </summary>
    Private FerliDB As Database

    ''' <summary>
    ''' The current AM0065P record. AM0065P_f copies these fields into its buffer before writes and
    ''' fills them from it after every read, so any read replaces what the panel code put here.
    ''' </summary>
    Private ANUSER As String ' char(30)
    Private ANNAFN As String ' char(31)
    Private ANTEGUND As String ' char(10)
    Private ANLEYFI As String ' char(1)
    Private AM0065P As DBFile

    ''' <summary>
    ''' The current IN0000P record, filled when LoadGrid chains to IN0000P by user.
    ''' </summary>
    Private INUSER As String ' char(30)
    Private INNAFN As String ' char(31)
    Private INNETF As String ' char(70)
    Private IN0000P As DBFile

    ''' <summary>
    ''' The current MemLEYFI row. mRRN1 is the row number written into each row and later used to
    ''' find the row again.
    ''' </summary>
    Private mANUSER As String ' char(30)
    Private mANNAFN As String ' char(31)
    Private mANTEGUND As String ' char(10)
    Private mANLEYFI As String ' char(1)
    Private mRRN1 As Decimal ' zoned(5, 0)
    Private MemLEYFI As MemoryFile

    ''' <summary>
    ''' Zero-based index of the grid row last clicked.
    ''' </summary>
    Private wlina As Decimal ' zoned(5, 0)
    ''' <summary>
    ''' Row number taken from the selected grid row's wRRN1 cell, used to chain back into MemLEYFI.
    ''' </summary>
    Private cRRN1 As Decimal ' zoned(5, 0)
    ''' <summary>
    ''' "1" only when IN0000P opened without error. LoadGrid consults IN0000P only in that case.
    ''' </summary>
    Private wErIbuasynHer As Char ' char(1)
    ''' <summary>
    ''' Cell styles created in InitialState; the constructor then sets their colors.
    ''' </summary>
    Private BakColorGrar As DataGridViewCellStyle
    Private BakcolorHvitur As DataGridViewCellStyle

    ' Indicator 77
    Private Property IndNotFound As Char
        Get
            ' LoadGrid resets this to "0" before chaining to IN0000P and raises it to "1" when the
            ' %notfound slot reports no match.
            Return Indicator(77)
        End Get
        Set(value As Char)
            Indicator(77) = value
        End Set
    End Property

    ' Indicator 48
    Private Property IndEof As Char
        Get
            ' Reset to "0" before each ReadEqualKey and raised to "1" when the %eof slot says no
            ' more records share the key, which ends the search loops.
            Return Indicator(48)
        End Get
        Set(value As Char)
            Indicator(48) = value
        End Set
    End Property

#End Region

#Region " Constructor "

    Public Sub New()
        ' New Char(99) creates 100 elements, 0 to 99, the same range the loop below fills.
        Indicator = New Char(99) {}
        Dim Idx As Integer
        For Idx = 0 To 99
            Indicator(Idx) = "0"c
        Next Idx
        AddHandler Load, _
            New System.EventHandler(AddressOf MainForm_Load)
        AddHandler Me.FormClosing, _
            New System.Windows.Forms.FormClosingEventHandler(AddressOf MainForm_FormClosing)
        ' InitialState must run before the two style lines below, because it creates BakColorGrar
        ' and BakcolorHvitur; setting BackColor before that would hit Nothing.
        Me.InitialState()
        Me.InitializeComponent()
        BakColorGrar.BackColor = Color.LightGray
        BakcolorHvitur.BackColor = Color.White
        ' The form starts with the system icon-title font, and the handler added next keeps the
        ' font in step with user preference changes.
        Me.Font = SystemFonts.IconTitleFont
        ' Initialize the system fonts

        AddHandler SystemEvents.UserPreferenceChanged, _
            AddressOf SystemEvents_UserPreferenceChanged

    End Sub
#End Region

#Region " MainForm_Load "
    ''' <summary>
    ''' Opens the database and files in dependency order, loads the grid, then binds it. The
    ''' database must be open before AM0065P and IN0000P can open on it.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, _
           ByVal e As System.EventArgs)

        Me.dataGridLEYFI.AllowUserToAddRows = False
        Me.CenterToScreen()
        Me.Cursor = Cursors.WaitCursor

        ' Open database
        FerliDB.Open()

        ' Open files
        AM0065P.Open(FerliDB, ASNA.DataGate.Common.AccessMode.Update, False, False, _
            ASNA.DataGate.Common.ServerCursors.None)


        ' Open files I
        Thread.SetData(Thread.GetNamedDataSlot("%error"), False)

        ' The %error slot is cleared just before this open, so afterwards it reflects only this
        ' open's result combined with openError.
        Dim openError As Char = "0"c
        IN0000P.Open(FerliDB, ASNA.DataGate.Common.AccessMode.Read, False, False, _
            ASNA.DataGate.Common.ServerCursors.None, openError)

        Thread.SetData(Thread.GetNamedDataSlot("%error"), CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) _
           OrElse openError <> "0"c)

        ' A failed IN0000P open does not stop the form. It only turns off the name lookup in
        ' LoadGrid.
        If CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) Then
            wErIbuasynHer = "0"c ' char(1)
        Else
            wErIbuasynHer = "1"c ' char(1)
        End If


        ' Open memo files
        MemLEYFI.Open()

        ' The only two choices offered for ANLEYFI, the same two values the double-click toggle
        ' switches between.
        cboLEYFI.Items.Add("J")
        cboLEYFI.Items.Add("N")

        ' LoadGrid fills MemLEYFI before the grid is bound, so the table already holds its rows
        ' when it becomes the DataSource. No Seek precedes this first call, so reading starts
        ' wherever the open left the file.
        LoadGrid()

        ' Bind the data to the DataGridView control
        Me.dataGridLEYFI.DataSource = MemLEYFI.DataSet.Tables(0)
        Me.Cursor = Cursors.Default

        ' Focus goes to the panel's user box even though the panel is not yet shown for editing.
        Me.txtwUSER.Focus()

    End Sub
#End Region

#Region "Change Global Font"
    Private Sub SystemEvents_UserPreferenceChanged( _
       ByVal sender As System.Object, ByVal e As UserPreferenceChangedEventArgs)
        ' Only changes in the Window category reapply the font; other preference changes are
        ' ignored.
        If e.Category = UserPreferenceCategory.Window Then
            Me.Font = SystemFonts.IconTitleFont
        End If
    End Sub
#End Region

#Region "Lokar skrám við lokun"
    ''' <summary>
    ''' Runs when btnExit calls Close or the window is closed. It closes both disk files and
    ''' detaches from SystemEvents.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Close files
        AM0065P.Close()
        IN0000P.Close()

        ' SystemEvents is static and keeps a reference to this handler. Without removing it here,
        ' the closed form would stay reachable and keep receiving preference changes.
        RemoveHandler SystemEvents.UserPreferenceChanged, _
            AddressOf SystemEvents_UserPreferenceChanged

    End Sub
#End Region

#Region "   txtWLeit_TextChanged Skipti yfir í lesstaðliðinn NOTANDA"
    Private Sub txtWLeit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtWLeit.TextChanged
        ' The search text is uppercased and fitted to the 30-character width of ANUSER, so each
        ' keystroke repositions the file and reloads the grid.
        ANUSER = FixedString.AdjustRightLength(txtWLeit.Text.ToUpper(), 30)
        Refresh_Grid()

    End Sub
#End Region

#Region "Hleður inn grid við leit á skrá"
    ''' <summary>
    ''' Positions AM0065P by ANUSER, then LoadGrid reads forward from that position until end of
    ''' file or the row limit, so users after the sought key are listed too.
    ''' </summary>
    Private Sub Refresh_Grid()

        ' The slot is cleared so that after the Seek it reflects only this Seek's seekError.
        Thread.SetData(Thread.GetNamedDataSlot("%error"), False)
        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        Dim seekError As Char = "0"c
        AM0065P.Seek("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, 47, seekError)
        Thread.SetData(Thread.GetNamedDataSlot("%error"), CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) _
           OrElse seekError <> "0"c)

        LoadGrid()

    End Sub
#End Region

#Region "Setur gögn í inn grid"
    ''' <summary>
    ''' Rebuilds MemLEYFI from the current AM0065P position. It is called after load and after every
    ''' Seek done by Refresh_Grid.
    ''' </summary>
    Private Sub LoadGrid()

        ' mRRN1 numbers the rows and also serves as the count checked after the loop: if it is
        ' still 0, nothing was read.
        mRRN1 = 0

        MemLEYFI.DataSet.Clear()
        Dim counter As Integer = 0
        ' counter runs from 0 to 5000 inclusive, so at most 5001 records are loaded per refresh.
        Do While counter <= 5000
            ' Each ReadSeq replaces ANUSER, ANNAFN, ANTEGUND and ANLEYFI with the record just
            ' read.
            AM0065P.ReadSeq("*FILE", False, False)
            If AM0065P.IsEof Then Exit Do

            mANUSER = ANUSER

            ' Hér er það sem setur grunn gögn í AM0065P sem hafði ekki notendanöfn NAFN verður ekki lengra en 31 stafir
            If wErIbuasynHer = "1"c _
            AndAlso HelperFunctions.CompareStrings(ANNAFN, "                               ") = 0 Then
                ' This lookup runs only when IN0000P opened and the record's ANNAFN is all 31
                ' blanks. The indicator is reset first so that afterwards it describes only this
                ' chain.
                IndNotFound = "0"c
                With TryCast(IN0000P, IN0000P_f).KeyIN0000P1
                    .INUSER = ANUSER
                    .KeyPartCount = 1
                End With
                ' A successful chain fills INUSER, INNAFN and INNETF from the matching IN0000P
                ' record.
                IN0000P.ChainKey("*FILE", TryCast(IN0000P, IN0000P_f).KeyIN0000P1, False)

                IndNotFound = If(IndNotFound <> "0"c _
                   OrElse CBool(Thread.GetData(Thread.GetNamedDataSlot("%notfound"))), _
                      "1"c, "0"c)

                ' Only a found record with a non-blank name is copied. Update then writes all four
                ' AN fields back to the AM0065P record just read, which is possible because
                ' AM0065P was opened for update.
                If HelperFunctions.CompareStrings(INNAFN, "                               ") <> 0 AndAlso IndNotFound = "0"c Then
                    ' write data to Styring AM0065P( Leyfilistafærsluna í aðgangsstálinu  )
                    ANNAFN = INNAFN
                    AM0065P.Update("AM0065P1", Indicator)
                End If

            End If

            ' HÉR ER ÞAÐ SEM LÆTUR WALLA VETA Í GRIDINUM
            mANNAFN = ANNAFN
            mANTEGUND = ANTEGUND
            mANLEYFI = ANLEYFI

            ' mRRN1 is defined to be a DecimalType2 variable (TruncateResult = true)
            mRRN1 = FixedDecimal.Truncate(mRRN1 + 1D, 5, 0, False)
            ' Rows are numbered from 1: the first record gives mRRN1 = 1, the third gives 3. The
            ' 5-digit truncation is never reached within 5001 rows. Write stores the m fields with
            ' trailing blanks trimmed.
            MemLEYFI.Write("MemFileFmt", Indicator)
            counter += 1
        Loop

        ' The message is set only when nothing was read; otherwise Msg keeps its previous text.
        If mRRN1 = 0 Then
            Msg.Text = "Engar færslur til - hægri smella til að stofna !"

        End If

    End Sub
#End Region

#Region "Load VALINN notanda"
    ''' <summary>
    ''' Reloads the selected grid row's values into the panel by chaining to the row number stored
    ''' in its wRRN1 cell.
    ''' </summary>
    Private Sub LoadData()
        ' This runs only while the edit panel is shown. Clicking the grid while the panel is
        ' hidden leaves the text boxes unchanged.
        If groupbox1.Visible Then
            ' The wRRN1 cell holds the mRRN1 that LoadGrid wrote for that row, so chaining by it
            ' brings back exactly that row. The chain pads the m fields back to their fixed
            ' widths.
            cRRN1 = FixedDecimal.Truncate(AVRConvert.ToDecimal(dataGridLEYFI.SelectedRows(0).Cells("wRRN1").Value _
             .ToString()), 5, 0, False)
            MemLEYFI.ChainRRN("*FILE", AVRConvert.ToInt32(cRRN1), False)
            ' Relative record number
            txtwUSER.Text = mANUSER
            ' Name and type are shown trimmed, while the user and ANLEYFI are shown as stored.
            txtwNAFN.Text = mANNAFN.Trim()
            TxtwTEGUND.Text = mANTEGUND.Trim()
            cboLEYFI.Text = mANLEYFI

        End If
    End Sub
#End Region

#Region "LoadFields"
    ''' <summary>
    ''' Copies the panel into the AN fields at their record widths. Callers run it after any AM0065P
    ''' read they depend on, because a read replaces these fields.
    ''' </summary>
    Private Sub LoadFields()
        ANUSER = FixedString.AdjustRightLength(txtwUSER.Text, 30)
        ANNAFN = FixedString.AdjustRightLength(txtwNAFN.Text.Trim(), 31)
        ANTEGUND = FixedString.AdjustRightLength(TxtwTEGUND.Text.Trim(), 10)
        ANLEYFI = FixedString.AdjustRightLength(cboLEYFI.Text, 1)

    End Sub
#End Region

#Region "Uppfæra skrá AM0065P"

    ''' <summary>
    ''' Finds the AM0065P record with the panel's user and type and rewrites it from the panel.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnChange.Click

        ANUSER = FixedString.AdjustRightLength(txtwUSER.Text, 30)
        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        AM0065P.Seek("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, 47)

        IndEof = "0"c
        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        ' ReadEqualKey returns the next record with this user key and replaces the AN fields with
        ' its values.
        AM0065P.ReadEqualKey("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, False, False)
        IndEof = If(IndEof <> "0"c _
                     OrElse CBool(Thread.GetData(Thread.GetNamedDataSlot("%eof"))), "1"c, "0"c)

        ' Several records may share a user. The loop stops at the first whose ANTEGUND equals the
        ' panel's type, ignoring case and surrounding blanks; for example, a stored "abc" followed
        ' by blanks matches a typed "ABC".
        Do While IndEof = "0"c

            If HelperFunctions.CompareStrings(ANTEGUND.ToUpper().Trim(), TxtwTEGUND.Text.ToUpper().Trim()) = 0 Then
                ' LoadFields runs only after the match, because the read has already overwritten
                ' the AN fields. It puts the panel's values back so that Update writes the edit.
                LoadFields()
                Thread.SetData(Thread.GetNamedDataSlot("%error"), False)
                Dim updateError As Char = "0"c
                AM0065P.Update("*FILE", Indicator, updateError)
                Thread.SetData(Thread.GetNamedDataSlot("%error"), CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) _
                           OrElse updateError <> "0"c)

                ' Releases any lock on the record before the grid is reloaded.
                AM0065P.Unlock()

                Refresh_Grid()
                Msg.Text = "Búið að uppfæra færsluna"
                groupbox1.Visible = False
                Exit Do
            End If

            ' If no record matches, the loop ends when %eof is raised, leaving the panel open and
            ' Msg unchanged.
            IndEof = "0"c
            With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
                .ANUSER = ANUSER
                .KeyPartCount = 1
            End With
            AM0065P.ReadEqualKey("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, False, False)
            IndEof = If(IndEof <> "0"c _
                 OrElse CBool(Thread.GetData(Thread.GetNamedDataSlot("%eof"))), "1"c, "0"c)
        Loop

    End Sub

#End Region

#Region "Stofna notandafærslu"
    ''' <summary>
    ''' Inserts a new AM0065P record built from the panel and reports failure in a message box.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnAdd.Click

        LoadFields()

        Thread.SetData(Thread.GetNamedDataSlot("%error"), False)
        Dim writeError As Char = "0"c
        ' Write builds the record from the AN fields that LoadFields just set. A nonzero
        ' writeError marks the insert as failed through the %error slot.
        AM0065P.Write("AM0065P1", Indicator, writeError)

        Thread.SetData(Thread.GetNamedDataSlot("%error"), CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) _
                   OrElse writeError <> "0"c)

        If CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) Then
            MessageBox.Show(Me, "Færslu ekki bætt við!", "Villa - Færsla þegar til", MessageBoxButtons.OK, _
                MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        Else

            Msg.Text = "Færsla var stofnuð"
            groupbox1.Visible = False
            ' Refresh_Grid seeks by ANUSER, which LoadFields set to the new user, so the reloaded
            ' grid starts at or near the new record.
            Refresh_Grid()
        End If
    End Sub
#End Region

#Region "Eyða notandafærslu"

    ''' <summary>
    ''' Deletes the first AM0065P record for the panel's user that matches its type or has a blank
    ''' type.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnDelete.Click

        LoadFields()

        ANUSER = FixedString.AdjustRightLength(txtwUSER.Text, 30)

        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        AM0065P.Seek("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, 47)

        IndEof = "0"c
        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        AM0065P.ReadEqualKey("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, False, False)
        IndEof = If(IndEof <> "0"c _
             OrElse CBool(Thread.GetData(Thread.GetNamedDataSlot("%eof"))), "1"c, "0"c)

        ' A record qualifies if its type matches the panel's type, ignoring case and surrounding
        ' blanks, or if its stored type is all 10 blanks. Only the first qualifying record is
        ' deleted.
        Do While IndEof = "0"c

            If HelperFunctions.CompareStrings(ANTEGUND.ToUpper().Trim(), TxtwTEGUND.Text.ToUpper().Trim()) = 0 _
                OrElse HelperFunctions.CompareStrings(ANTEGUND, "          ") = 0 Then

                ' DeleteCurrent removes the record most recently read by ReadEqualKey.
                AM0065P.DeleteCurrent("AM0065P1")

                Msg.Text = "Færslu var eytt"
                groupbox1.Visible = False
                ' Blanking ANUSER makes Refresh_Grid seek with a blank key instead of the deleted
                ' user.
                ANUSER = "                              "
                Refresh_Grid()

                Exit Do
            End If

            IndEof = "0"c
            With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
                .ANUSER = ANUSER
                .KeyPartCount = 1
            End With
            AM0065P.ReadEqualKey("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, False, False)
            IndEof = If(IndEof <> "0"c _
                 OrElse CBool(Thread.GetData(Thread.GetNamedDataSlot("%eof"))), "1"c, "0"c)
        Loop

    End Sub
#End Region

#Region "   btnExit Hætta"
    Private Sub btnExit_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnExit.Click

        ' Close raises FormClosing, which closes the files and detaches the preference handler.
        Me.Close()
    End Sub
#End Region

#Region "  dataGridLEYFI_CellMouseClick ná línu og gögnum"
    Private Sub dataGridLEYFI_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dataGridLEYFI.CellMouseClick
        ' The row index is zero-based, so a click on the third row stores 2.
        wlina = FixedDecimal.Truncate(AVRConvert.ToDecimal(Me.dataGridLEYFI.CurrentRow.Index), 5, 0, False)
        LoadData()
    End Sub
#End Region

#Region "  dataGridLEYFI_MouseClick Check For Rightmouse click"
    Private Sub dataGridLEYFI_MouseClick(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles dataGridLEYFI.MouseClick

        ' Any click on the grid hides the edit panel. The menu items show it again.
        groupbox1.Visible = False
        Msg.Text = "Hægri smella á valda línu = Valmynd"
    End Sub
#End Region

#Region "   toolStripMnuBreyta_Click Úr MnuLEYFI menuItem Breyta"
    ''' <summary>
    ''' Edit mode: only the name and ANLEYFI can be changed. User and type stay locked because
    ''' btnChange finds the record by them.
    ''' </summary>
    Private Sub toolStripMnuBreyta_Click( _
       ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles toolStripMnuBreyta.Click


        groupbox1.Text = "Breyta færslunni"
        txtwUSER.Enabled = False
        txtwNAFN.Enabled = True
        TxtwTEGUND.Enabled = False
        cboLEYFI.Enabled = True

        Msg.Text = "Nú er hægt að breyta gildinu"
        ' The panel is made visible before LoadData runs, because LoadData fills the boxes only
        ' while groupbox1 is visible.
        groupbox1.Visible = True

        ' Náum valið gildi og setjum í síðasta lykilinn og leyfföllin
        LoadData()

        txtwNAFN.SelectAll()
        txtwNAFN.Focus()
        btnAdd.Visible = False
        btnChange.Visible = True
        btnDelete.Visible = False


    End Sub
#End Region

#Region "  toolStripMnuNy_Click ný leyfisfærsla notandi og leyfi "
    ''' <summary>
    ''' Add mode: all boxes are enabled and only btnAdd is shown.
    ''' </summary>
    Private Sub toolStripMnuNy_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles toolStripMnuNy.Click

        groupbox1.Text = "Stofna leyfisfærslu"
        ' The boxes are set to a single space. LoadFields later fits these values to the record
        ' widths.
        txtwUSER.Text = " "
        txtwNAFN.Text = " "
        TxtwTEGUND.Text = " "
        txtwUSER.Enabled = True
        txtwNAFN.Enabled = True
        TxtwTEGUND.Enabled = True
        cboLEYFI.Enabled = True
        Msg.Text = "Settu inn ný gildi í svæðin"
        groupbox1.Visible = True
        txtwUSER.SelectAll()
        txtwUSER.Focus()
        btnAdd.Visible = True
        btnChange.Visible = False
        btnDelete.Visible = False

    End Sub
#End Region

#Region " toolStripMnuEyda Eyða tilteknum lykli "
    ''' <summary>
    ''' Delete mode: every box is read-only, so btnDelete uses exactly the user and type loaded from
    ''' the selected row.
    ''' </summary>
    Private Sub toolStripMnuEyda_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles toolStripMnuEyda.Click

        groupbox1.Text = "Eyða færslu"
        txtwUSER.Enabled = False
        txtwNAFN.Enabled = False
        TxtwTEGUND.Enabled = False
        cboLEYFI.Enabled = False

        Msg.Text = "Staðfesta m.þ.a. smella á hnappinn"
        groupbox1.Visible = True
        ' Náum valið gildi og setjum í síðasta lykilinn og leyfföllin
        LoadData()

        btnAdd.Visible = False
        btnChange.Visible = False
        btnDelete.Visible = True
    End Sub
#End Region

#Region "dataGridLEYFI_CellContentClick Kallar ekki á double click"
    ''' <summary>
    ''' Left empty; the grid's click behavior is handled by CellMouseClick and MouseClick.
    ''' </summary>
    Private Sub dataGridLEYFI_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dataGridLEYFI.CellContentClick

    End Sub
#End Region

#Region "dataGridLEYFI_DoubleClick Edit cell upon double click"
    ''' <summary>
    ''' Toggles ANLEYFI on the AM0065P record behind the selected row, then reloads the grid.
    ''' </summary>
    Private Sub dataGridLEYFI_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dataGridLEYFI.DoubleClick

        cRRN1 = FixedDecimal.Truncate(AVRConvert.ToDecimal(dataGridLEYFI.SelectedRows(0).Cells("wRRN1").Value _
             .ToString()), 5, 0, False)
        MemLEYFI.ChainRRN("*FILE", AVRConvert.ToInt32(cRRN1), False)
        ' Relative record number
        ' Ath. Hvort Lykill og || þurfi að vera tómir, eram við núna bara
        ' að leita að fyrstu færslu sem fannst.

        ANUSER = mANUSER
        ' ANUSER takes the user from the row just chained in MemLEYFI.
        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        AM0065P.Seek("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, 47)

        IndEof = "0"c
        With TryCast(AM0065P, AM0065P_f).KeyAM0065P1
            .ANUSER = ANUSER
            .KeyPartCount = 1
        End With
        ' Only the first record with this user is examined. If its type differs from the row's
        ' type, nothing is updated, but the grid is still reloaded.
        AM0065P.ReadEqualKey("*FILE", TryCast(AM0065P, AM0065P_f).KeyAM0065P1, False, False)
        IndEof = If(IndEof <> "0"c _
             OrElse CBool(Thread.GetData(Thread.GetNamedDataSlot("%eof"))), "1"c, "0"c)

        If IndEof = "0"c Then

            If HelperFunctions.CompareStrings(ANTEGUND.ToUpper().Trim(), mANTEGUND.ToUpper().Trim()) = 0 Then

                ' ANLEYFI flips between "J" and "N", and any other value is written back as it is.
                ' The record is written back as read, with only ANLEYFI replaced.
                If HelperFunctions.CompareStrings(mANLEYFI, "J") = 0 Then
                    ANLEYFI = "N"
                ElseIf HelperFunctions.CompareStrings(mANLEYFI, "N") = 0 Then
                    ANLEYFI = "J"
                End If

                Thread.SetData(Thread.GetNamedDataSlot("%error"), False)
                Dim updateError As Char = "0"c
                AM0065P.Update("*FILE", Indicator, updateError)
                Thread.SetData(Thread.GetNamedDataSlot("%error"), CBool(Thread.GetData(Thread.GetNamedDataSlot("%error"))) _
                           OrElse updateError <> "0"c)

                AM0065P.Unlock()
            End If

            ' The grid is reloaded only when a record with the user was found; otherwise the grid
            ' is left as it was.
            Refresh_Grid()
        End If

    End Sub
#End Region

#Region " InitialState "
    ''' <summary>
    ''' Creates the database and file objects and sets every record field to blanks of its declared
    ''' width. It runs in the constructor before InitializeComponent.
    ''' </summary>
    Private Sub InitialState()

#Region "FerliDB"
        FerliDB = New Database("*Public/FERLI-WinServer", VirtualTerminal.None, _
           OpenAccessDspF.None)

#End Region
#Region "AM0065P"

        ' The AN fields start as blanks of their widths (30, 31, 10, 1), so width-based
        ' comparisons such as the blank-name test in LoadGrid work before any read.
        ANUSER = "                              " ' char(30)
        ANNAFN = "                               " ' char(31)
        ANTEGUND = "          " ' char(10)
        ANLEYFI = " " ' char(1)

        ' The file object is only constructed here; MainForm_Load opens it.
        AM0065P = New AM0065P_f _
            (Me, "AMFIL/AM0065P", "*FIRST", 0, "*FILE", True, -2, _
             "*NONE", "*NONE", "*NAME", False, True, Nothing)

#End Region
#Region "IN0000P"

        INUSER = "                              " ' char(30)
        INNAFN = "                               " ' char(31)
        INNETF = "                                                                      " ' char(70)

        IN0000P = New IN0000P_f _
            (Me, "IBFIL/IN0000P", "*FIRST", -1, "*FILE", True, -2, _
             "*NONE", "*NONE", "*NAME", False, True, Nothing)

#End Region
#Region "MemLEYFI"

        mANUSER = "                              " ' char(30)
        mANNAFN = "                               " ' char(31)
        mANTEGUND = "          " ' char(10)
        mANLEYFI = " " ' char(1)
        ' Unlike the disk files, the memory file is opened right after it is created, so
        ' MemLEYFI.DataSet is ready for LoadGrid.
        MemLEYFI = New MemLEYFI_f(Me)

        MemLEYFI.Open()

#End Region
#Region "Other variables & constants"

        ' Stays "0", which disables the IN0000P lookup, until MainForm_Load confirms IN0000P
        ' opened.
        wErIbuasynHer = "0"c ' char(1)

#End Region
#Region "BakColorGrar"

        ' The style objects are created here so the constructor can set their colors afterwards.
        BakColorGrar = New DataGridViewCellStyle()

#End Region
#Region "BakcolorHvitur"

        BakcolorHvitur = New DataGridViewCellStyle()

#End Region

    End Sub
#End Region

#Region " Definition of the AM0065P_f class "
    ''' <summary>
    ''' Binds AM0065P to the form. Writes copy the form's AN fields into the row buffer, and reads
    ''' copy the buffer back into them.
    ''' </summary>
    Private Class AM0065P_f
        Inherits DBFile

        Private buffer As FerliWinServer.Styring_AM0065P
        Private parent As Styring
        ''' <summary>
        ''' Both key objects are assigned only in allocateBuffer. Until that has run, the form's
        ''' With blocks that set KeyAM0065P1 have no object to work on.
        ''' </summary>
        Public KeyAM0065P1 As FerliWinServer.Styring_AM0065P.AM0065P1.Key
        Public KezAM0065P1 As FerliWinServer.Styring_AM0065P.AM0065P1.Key

        Public Sub New(parent As Styring, fileName As String, openStatus As String, _
            recordLength As Integer, recordFormat As String, commitControl As Boolean, _
            waitTime As Integer, intraTransactionMode As String, extraTransactionMode As String, _
            closeOptions As String, unique As Boolean, rpgIO As Boolean, _
            buildKeySchema As System.Action)
            MyBase.New("AM0065P", fileName, openStatus, recordLength, recordFormat, _
                commitControl, waitTime, intraTransactionMode, extraTransactionMode, _
                closeOptions, unique, rpgIO, buildKeySchema)
            Me.parent = parent
        End Sub

        Protected Overrides Function allocateBuffer() As ASNA.DataGate.Client.AdgDataSet
            buffer = New FerliWinServer.Styring_AM0065P
            KeyAM0065P1 = New FerliWinServer.Styring_AM0065P.AM0065P1.Key
            KezAM0065P1 = New FerliWinServer.Styring_AM0065P.AM0065P1.Key

            Return buffer
        End Function

        ''' <summary>
        ''' Copies all four AN fields into the buffer row. Write and Update use it to build the
        ''' record from the form's current values.
        ''' </summary>
        Protected Overrides Sub populateBuffer(recordFormat As String)
            With buffer.AM0065P1Row
                .ANUSER = parent.ANUSER
                .ANNAFN = parent.ANNAFN
                .ANTEGUND = parent.ANTEGUND
                .ANLEYFI = parent.ANLEYFI
            End With

        End Sub

        ''' <summary>
        ''' mods must hold at least one name, because the Do ... Loop While body runs before the
        ''' length is checked. Names are uppercased in place in the caller's array, so matching
        ''' ignores case, and only the listed fields are copied.
        ''' </summary>
        Protected Overrides Sub populateBufferWithFields(recordFormat As String, mods As String())
            With buffer.AM0065P1Row
                Dim i As Integer = 0
                Do
                    mods(i) = mods(i).ToUpper
                    i += 1
                Loop While i < mods.Length
                If Array.IndexOf(mods, "ANUSER") >= 0 Then .ANUSER = parent.ANUSER
                If Array.IndexOf(mods, "ANNAFN") >= 0 Then .ANNAFN = parent.ANNAFN
                If Array.IndexOf(mods, "ANTEGUND") >= 0 Then .ANTEGUND = parent.ANTEGUND
                If Array.IndexOf(mods, "ANLEYFI") >= 0 Then .ANLEYFI = parent.ANLEYFI
            End With

        End Sub

        ''' <summary>
        ''' After a read, this copies the row into the form's AN fields. This is why every read
        ''' overwrites ANUSER, ANNAFN, ANTEGUND and ANLEYFI.
        ''' </summary>
        Protected Overrides Sub populateFields()
            With buffer.AM0065P1Row
                parent.ANUSER = .ANUSER
                parent.ANNAFN = .ANNAFN
                parent.ANTEGUND = .ANTEGUND
                parent.ANLEYFI = .ANLEYFI
            End With

        End Sub

        Friend Overrides Sub ClearAM0065P1(pastPOR As Boolean, futurePOR As Boolean)
            With parent
                If Not pastPOR Then
                    ' No past buffers, so clear out passed key
                    If futurePOR Then
                        ' Future buffers exist, so don't set key field
                    Else
                        ' No future buffers exist, so clear the passed key field
                        ' (and avoid spurious 'MoveL null-string' error)
                    End If
                    ' The key field is blanked only when pastPOR is False, whatever futurePOR is.
                    .ANUSER = "                              "
                End If
                If futurePOR Then
                    ' Future buffers exist, so don't set non-key fields
                Else
                    ' No future buffers exist, so now set non-key fields
                End If
                ' The non-key fields are blanked on every call, since both futurePOR branches
                ' above are empty.
                .ANNAFN = "                               "
                .ANTEGUND = "          "
                .ANLEYFI = " "
            End With

        End Sub
    End Class
#End Region

#Region " Definition of the IN0000P_f class "
    ''' <summary>
    ''' Binds IN0000P to the form's IN fields the same way AM0065P_f binds the AN fields. In this
    ''' form only the chain in LoadGrid reads it.
    ''' </summary>
    Private Class IN0000P_f
        Inherits DBFile

        Private buffer As FerliWinServer.Styring_IN0000P
        Private parent As Styring
        Public KeyIN0000P1 As FerliWinServer.Styring_IN0000P.IN0000P1.Key
        Public KezIN0000P1 As FerliWinServer.Styring_IN0000P.IN0000P1.Key

        Public Sub New(parent As Styring, fileName As String, openStatus As String, _
            recordLength As Integer, recordFormat As String, commitControl As Boolean, _
            waitTime As Integer, intraTransactionMode As String, extraTransactionMode As String, _
            closeOptions As String, unique As Boolean, rpgIO As Boolean, _
            buildKeySchema As System.Action)
            MyBase.New("IN0000P", fileName, openStatus, recordLength, recordFormat, _
                commitControl, waitTime, intraTransactionMode, extraTransactionMode, _
                closeOptions, unique, rpgIO, buildKeySchema)
            Me.parent = parent
        End Sub

        Protected Overrides Function allocateBuffer() As ASNA.DataGate.Client.AdgDataSet
            buffer = New FerliWinServer.Styring_IN0000P
            KeyIN0000P1 = New FerliWinServer.Styring_IN0000P.IN0000P1.Key
            KezIN0000P1 = New FerliWinServer.Styring_IN0000P.IN0000P1.Key

            Return buffer
        End Function

        Protected Overrides Sub populateBuffer(recordFormat As String)
            With buffer.IN0000P1Row
                .INUSER = parent.INUSER
                .INNAFN = parent.INNAFN
                .INNETF = parent.INNETF
            End With

        End Sub

        ''' <summary>
        ''' Follows the same rule as AM0065P_f: mods needs at least one entry and is uppercased in
        ''' place.
        ''' </summary>
        Protected Overrides Sub populateBufferWithFields(recordFormat As String, mods As String())
            With buffer.IN0000P1Row
                Dim i As Integer = 0
                Do
                    mods(i) = mods(i).ToUpper
                    i += 1
                Loop While i < mods.Length
                If Array.IndexOf(mods, "INUSER") >= 0 Then .INUSER = parent.INUSER
                If Array.IndexOf(mods, "INNAFN") >= 0 Then .INNAFN = parent.INNAFN
                If Array.IndexOf(mods, "INNETF") >= 0 Then .INNETF = parent.INNETF
            End With

        End Sub

        Protected Overrides Sub populateFields()
            With buffer.IN0000P1Row
                parent.INUSER = .INUSER
                parent.INNAFN = .INNAFN
                parent.INNETF = .INNETF
            End With

        End Sub

        ''' <summary>
        ''' As in ClearAM0065P1, INUSER is blanked only when pastPOR is False, and the other fields
        ''' are always blanked.
        ''' </summary>
        Friend Overrides Sub ClearIN0000P1(pastPOR As Boolean, futurePOR As Boolean)
            With parent
                If Not pastPOR Then
                    ' No past buffers, so clear out passed key
                    If futurePOR Then
                        ' Future buffers exist, so don't set key field
                    Else
                        ' No future buffers exist, so clear the passed key field
                        ' (and avoid spurious 'MoveL null-string' error)
                    End If
                    .INUSER = "                              "
                End If
                If futurePOR Then
                    ' Future buffers exist, so don't set non-key fields
                Else
                    ' No future buffers exist, so now set non-key fields
                End If
                .INNAFN = "                               "
                .INNETF = "                                                                      "
            End With

        End Sub
    End Class
#End Region

#Region " Definition of the MemLEYFI_f class "

    ''' <summary>
    ''' Binds the in-memory grid table to the form's m fields. Values are stored trimmed and are
    ''' padded back to fixed width when read.
    ''' </summary>
    Private Class MemLEYFI_f
        Inherits MemoryFile

        Private buffer As MemoryFiles.Styring_MemLEYFI
        Private parent As Styring

        Public Sub New(parent As Styring)
            MyBase.New("MemLEYFI")
            Me.parent = parent
        End Sub

        Protected Overrides Function allocateBuffer() As ASNA.DataGate.Client.AdgDataSet
            buffer = New MemoryFiles.Styring_MemLEYFI

            Return buffer
        End Function

        ''' <summary>
        ''' Trailing blanks are trimmed so the grid shows, for example, "ABC" rather than "ABC"
        ''' followed by 27 blanks.
        ''' </summary>
        Protected Overrides Sub populateBuffer(recordFormat As String)
            With buffer.MemFileFmtRow
                .mANUSER = parent.mANUSER.TrimEnd()
                .mANNAFN = parent.mANNAFN.TrimEnd()
                .mANTEGUND = parent.mANTEGUND.TrimEnd()
                .mANLEYFI = parent.mANLEYFI.TrimEnd()
                .mRRN1 = parent.mRRN1
            End With

        End Sub

        Protected Overrides Sub populateBufferWithFields(recordFormat As String, mods As String())
            With buffer.MemFileFmtRow
                Dim i As Integer = 0
                Do
                    mods(i) = mods(i).ToUpper
                    i += 1
                Loop While i < mods.Length
                If Array.IndexOf(mods, "MANUSER") >= 0 Then .mANUSER = parent.mANUSER.TrimEnd()
                If Array.IndexOf(mods, "MANNAFN") >= 0 Then .mANNAFN = parent.mANNAFN.TrimEnd()
                If Array.IndexOf(mods, "MANTEGUND") >= 0 Then .mANTEGUND = parent.mANTEGUND.TrimEnd()
                If Array.IndexOf(mods, "MANLEYFI") >= 0 Then .mANLEYFI = parent.mANLEYFI.TrimEnd()
                ' mRRN1 is copied without trimming because it is a number.
                If Array.IndexOf(mods, "MRRN1") >= 0 Then .mRRN1 = parent.mRRN1
            End With

        End Sub

        ''' <summary>
        ''' After a chain by row number, each value is padded back to its declared width so later
        ''' comparisons and the panel see fixed-length values.
        ''' </summary>
        Protected Overrides Sub populateFields()
            With buffer.MemFileFmtRow
                parent.mANUSER = FixedString.AdjustRightLength(.mANUSER, 30)
                parent.mANNAFN = FixedString.AdjustRightLength(.mANNAFN, 31)
                parent.mANTEGUND = FixedString.AdjustRightLength(.mANTEGUND, 10)
                parent.mANLEYFI = FixedString.AdjustRightLength(.mANLEYFI, 1)
                parent.mRRN1 = .mRRN1
            End With

        End Sub

        ''' <summary>
        ''' Clears the m fields only when futurePOR is True, unlike the disk file classes, which
        ''' always blank their non-key fields.
        ''' </summary>
        Friend Overrides Sub ClearMemFileFmt(pastPOR As Boolean, futurePOR As Boolean)
            With parent
                If futurePOR Then
                    .mANUSER = "                              "
                    .mANNAFN = "                               "
                    .mANTEGUND = "          "
                    .mANLEYFI = " "
                    .mRRN1 = 0
                End If
            End With

        End Sub
    End Class
#End Region

End Class
End Namespace
