''' <summary>
''' Runs a bank window for the current user in User_Data(idxUser_Data): it handles deposits and
''' deductions between cash and bank balance, and it lets the user take out or repay a loan capped
''' at Max_Loan. The Transaction and Loan buttons each work in two clicks, and the Operation field
''' carries the state between them. The first click with Operation empty reveals the two choices.
''' Picking a choice sets Operation and shows the amount box, and the second click sends the amount
''' through Transaction_Verification. A valid amount is written through Add.db_User_Finance and
''' applied to User_Data. Download_Finance then redraws the history list and totals, and
''' Transaction_Ended returns every control to the idle state.
''' </summary>
Public Class Finance
    ''' <summary>
    ''' Pending mode between the two clicks: "" when idle, otherwise "deduct", "deposit", "get" or
    ''' "pay", matched exactly by the click handlers.
    ''' </summary>
    Dim Operation As String
    Private Const Max_Loan As Short = 3000
    ''' <summary>
    ''' Only shown to the user through Loan_Percent, where FormatPercent(0.12, 0) displays "12%"; no
    ''' amount here is computed from it.
    ''' </summary>
    Private Const Loan_Interest_Percent As Decimal = 0.12
    Private ButtonHolder As Button
    Public Sub Reload_Window()
        ' The order below matters: Transaction_Ended turns Transaction, Loan and Cancel back on,
        ' so the assistant check must run after it to keep them off while the assistant is active.
        Me.BackgroundImage = Skins(Player_Skin)
        Operation = ""
        Loan_Percent.Text = FormatPercent(Loan_Interest_Percent, 0)

        SetupSkin()
        Download_Finance()
        Transaction_Ended()

        If blnWindow_Assistant_ACTIVE Then
            Transaction.Enabled = False
            Loan.Enabled = False
            Cancel.Enabled = False
        Else
            Transaction.Enabled = True
            Loan.Enabled = True
            Cancel.Enabled = True
        End If
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Every key goes to HotKeys; the function ends without a Return, so it gives False and the
        ' key still goes on to normal form processing.
        HotKeys(keyData)
    End Function
    Private Sub Cancel_Close(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Close_Finance()
        ' Cancelling the close keeps the form object alive so Reload_Window can reuse it;
        ' Close_Finance is what takes it off screen.
        e.Cancel = True
    End Sub
    Private Sub btnEXIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close_Finance()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Transaction_Ended()
    End Sub

    Private Sub Operation_Amount_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Operation_Amount.MouseUp
        ' Clears the placeholder set by Transaction_Ended on the first click, but leaves any
        ' amount the user has typed.
        If Operation_Amount.Text = "Enter Amount Here" Then Operation_Amount.Text = ""
    End Sub
    Private Sub Transaction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Transaction.Click
        Dim strAmount As String = Operation_Amount.Text

        ' First click: each choice is enabled only if its source has money, so with 0 cash Deposit
        ' stays greyed and with 0 balance Deduct does.
        If Operation = "" Then
            Deposit.Visible = True
            Deduct.Visible = True
            If User_Data(idxUser_Data).intCash = 0 Then
                Deposit.Enabled = False
            Else
                Deposit.Enabled = True
            End If

            If User_Data(idxUser_Data).intBalance = 0 Then
                Deduct.Enabled = False
            Else
                Deduct.Enabled = True
            End If
            ' Both parent buttons are locked until a choice is picked; Deduct_Click or
            ' Deposit_Click turns Transaction back on for the confirming click.
            Transaction.Enabled = False
            Loan.Enabled = False
            Cancel.Visible = True

        ElseIf Operation = "deduct" Then
            ' Transaction_Verification takes strAmount ByRef and rewrites it as a whole number, so
            ' "12.6" comes back as "13" before it is logged and added to cash.
            If Transaction_Verification(strAmount, Operation) Then
                Add.db_User_Finance("Deduction", User_Data(idxUser_Data).strName, User_Data(idxUser_Data).intAccount, strAmount, LocalTime("td"))
                ' strAmount is a String, so VB converts it to a number implicitly here; only cash
                ' changes locally, and the balance shown comes from whatever Download_Finance
                ' reads next.
                User_Data(idxUser_Data).intCash += strAmount
                Download_Finance()
                Transaction_Ended()
            End If

        ElseIf Operation = "deposit" Then
            If Transaction_Verification(strAmount, Operation) Then
                Add.db_User_Finance("Deposit", User_Data(idxUser_Data).strName, User_Data(idxUser_Data).intAccount, strAmount, LocalTime("td"))
                User_Data(idxUser_Data).intCash -= strAmount
                Download_Finance()
                Transaction_Ended()
            End If
        End If
    End Sub
    Private Sub Loan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Loan.Click
        Dim strAmount As String = Operation_Amount.Text

        If Operation = "" Then
            Loan_Pay.Visible = True
            Loan_Get.Visible = True
            ' Loan_Get is offered only while the loan is below Max_Loan, and Loan_Pay only while
            ' something is owed, so a user with no loan sees just the borrow option.
            If User_Data(idxUser_Data).intLoan < Max_Loan Then
                Loan_Get.Enabled = True
            Else
                Loan_Get.Enabled = False
            End If

            If User_Data(idxUser_Data).intLoan > 0 Then
                Loan_Pay.Enabled = True
            Else
                Loan_Pay.Enabled = False
            End If

            Transaction.Enabled = False
            Loan.Enabled = False
            Cancel.Visible = True

        ElseIf Operation = "get" Then
            If Transaction_Verification(strAmount, Operation) Then
                ' Loan entries are logged with "Bank" and account "00000" as the contact, unlike
                ' deposits, which log the user's own name and account.
                Add.db_User_Finance("From", "Bank", "00000", strAmount, LocalTime("td"))
                User_Data(idxUser_Data).intLoan += strAmount
                Download_Finance()
                Transaction_Ended()
            End If
        ElseIf Operation = "pay" Then
            If Transaction_Verification(strAmount, Operation) Then
                Add.db_User_Finance("To", "Bank", "00000", strAmount, LocalTime("td"))
                ' For "pay", verification has already cut strAmount down to the loan, so an
                ' overpayment leaves intLoan at 0 and not below it.
                User_Data(idxUser_Data).intLoan -= strAmount
                Download_Finance()
                Transaction_Ended()
            End If
        End If
    End Sub

    Private Sub Deduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Deduct.Click
        ' Makes Enter submit through Transaction while the amount box is open; Transaction_Ended
        ' sets it back to Cancel.
        AcceptButton = Transaction
        Operation = "deduct"
        Operation_Amount.Left = Deduct.Left
        Operation_Amount.Top = Deduct.Top
        ' The amount box covers both hidden buttons, from Deduct's left edge to Deposit's right
        ' edge; with Deduct.Left 10, Deposit.Left 110 and Deposit.Width 90 it becomes 190 wide.
        Operation_Amount.Width = (Deposit.Width + Deposit.Left) - Deduct.Left
        Deduct.Visible = False
        Deposit.Visible = False
        Transaction.Enabled = True
        Operation_Amount.Visible = True
    End Sub
    Private Sub Deposit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Deposit.Click
        AcceptButton = Transaction
        Operation = "deposit"
        Operation_Amount.Left = Deduct.Left
        Operation_Amount.Top = Deduct.Top
        Operation_Amount.Width = (Deposit.Width + Deposit.Left) - Deduct.Left
        Deduct.Visible = False
        Deposit.Visible = False
        Transaction.Enabled = True
        Operation_Amount.Visible = True
    End Sub

    Private Sub Loan_Get_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Loan_Get.Click
        AcceptButton = Loan
        Operation = "get"
        ' The interest label takes Loan_Get's spot, and the amount box fills the rest of the row
        ' up to Loan_Pay's right edge.
        Loan_Percent.Left = Loan_Get.Left
        Loan_Percent.Top = Loan_Get.Top
        Operation_Amount.Left = Loan_Percent.Left + Loan_Percent.Width
        Operation_Amount.Top = Loan_Percent.Top
        Operation_Amount.Width = (Loan_Pay.Width + Loan_Pay.Left) - (Loan_Percent.Width + Loan_Percent.Left)
        Loan_Get.Visible = False
        Loan_Pay.Visible = False
        Loan.Enabled = True
        Operation_Amount.Visible = True
        Loan_Percent.Visible = True
    End Sub
    Private Sub Loan_Pay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Loan_Pay.Click
        AcceptButton = Loan
        Operation = "pay"
        Operation_Amount.Left = Loan_Get.Left
        Operation_Amount.Top = Loan_Get.Top
        ' The width is taken from the Deposit/Deduct span, not the loan buttons, so this layout
        ' depends on those rows lining up.
        Operation_Amount.Width = (Deposit.Width + Deposit.Left) - Deduct.Left
        Loan_Get.Visible = False
        Loan_Pay.Visible = False
        Loan.Enabled = True
        Operation_Amount.Visible = True
    End Sub

    Private Sub SetupSkin()
        dbAccount_Owner.BackColor = Skins.Labels.Back_Highlight
        lstlbl1.BackColor = Skins.Labels.Back_Highlight
        lstlbl2.BackColor = Skins.Labels.Back_Highlight
        lstlbl3.BackColor = Skins.Labels.Back_Highlight
        lstlbl4.BackColor = Skins.Labels.Back_Highlight
        lstlbl5.BackColor = Skins.Labels.Back_Highlight

        lstFinance.BackColor = Skins.List_Boxes.Back

        lblSubTotal_Balance.BackColor = Skins.Labels.Back_Transparent
        lblSubTotal_Cash.BackColor = Skins.Labels.Back_Transparent
        lblSubTotal_Loan.BackColor = Skins.Labels.Back_Transparent
        lblTotal_Balance.BackColor = Skins.Labels.Back_Transparent

        User_Balance.BackColor = Skins.Text.Back
        User_Cash.BackColor = Skins.Text.Back
        User_Loan.BackColor = Skins.Text.Back
        User_Total_Balance.BackColor = Skins.Labels.Back_Highlight

        Operation_Amount.BackColor = Skins.Text.Back
        Loan_Percent.BackColor = Skins.Text.Back


        dbAccount_Owner.ForeColor = Skins.Labels.Fore_Highlight
        lstlbl1.ForeColor = Skins.Labels.Fore_Highlight
        lstlbl2.ForeColor = Skins.Labels.Fore_Highlight
        lstlbl3.ForeColor = Skins.Labels.Fore_Highlight
        lstlbl4.ForeColor = Skins.Labels.Fore_Highlight
        lstlbl5.ForeColor = Skins.Labels.Fore_Highlight

        lstFinance.ForeColor = Skins.List_Boxes.Fore


        lblSubTotal_Balance.ForeColor = Skins.Labels.Fore
        lblSubTotal_Cash.ForeColor = Skins.Labels.Fore
        lblSubTotal_Loan.ForeColor = Skins.Labels.Fore
        lblTotal_Balance.ForeColor = Skins.Labels.Fore

        User_Balance.ForeColor = Skins.Text.Fore
        User_Cash.ForeColor = Skins.Text.Fore
        User_Loan.ForeColor = Skins.Text.Fore
        User_Total_Balance.ForeColor = Skins.Labels.Fore_Highlight


        Operation_Amount.ForeColor = Skins.Text.Fore
        Loan_Percent.ForeColor = Skins.Text.Fore

        Transaction.BackColor = Skins.Parent_Buttons.Back
        Loan.BackColor = Skins.Parent_Buttons.Back
        Deposit.BackColor = Skins.Child_Buttons.Back
        Deduct.BackColor = Skins.Child_Buttons.Back
        Loan_Get.BackColor = Skins.Child_Buttons.Back
        Loan_Pay.BackColor = Skins.Child_Buttons.Back
        Cancel.BackColor = Skins.Parent_Buttons.Back

        Transaction.ForeColor = Skins.Parent_Buttons.Fore
        Loan.ForeColor = Skins.Parent_Buttons.Fore
        Deposit.ForeColor = Skins.Child_Buttons.Fore
        Deduct.ForeColor = Skins.Child_Buttons.Fore
        Loan_Get.ForeColor = Skins.Child_Buttons.Fore
        Loan_Pay.ForeColor = Skins.Child_Buttons.Fore
        Cancel.ForeColor = Skins.Parent_Buttons.Fore

        Border1.BackColor = Skins.Labels.Back_Highlight
        Border1.ForeColor = Skins.Labels.Fore_Highlight
    End Sub
    Private Sub Transaction_Ended()
        ' Enter maps to Cancel while idle. All four choice buttons are enabled again here, so the
        ' next first click can recompute their states from scratch.
        AcceptButton = Cancel
        Operation = ""
        Deposit.Visible = False
        Deduct.Visible = False
        Deposit.Enabled = True
        Deduct.Enabled = True
        Loan_Get.Visible = False
        Loan_Pay.Visible = False
        Loan_Get.Enabled = True
        Loan_Pay.Enabled = True
        Transaction.Enabled = True
        Loan.Enabled = True
        Loan_Percent.Visible = False
        Operation_Amount.Visible = False
        ' Restores the placeholder that Operation_Amount_MouseUp clears and that
        ' Transaction_Verification would reject as non-numeric.
        Operation_Amount.Text = "Enter Amount Here"
        Cancel.Visible = False
    End Sub

    Public Sub Download_Finance()
        Dim strOutput As String

        lstFinance.Items.Clear()

        ' Starts at the last record and steps back until "back" returns False, so the list shows
        ' records from last to first; the Do body runs before the first test, so the starting
        ' record is always added.
        Nav.db_User_Finance("last", True)
        Do
            strOutput = ""
            ' Each field goes to Inflate with a fixed width (16, 25, 12, 13, 32, 5), so the six
            ' columns line up in the list; the last column is the record's index.
            strOutput &= Inflate(User_Finance(idxUser_Finance).strToFrom, 16) & _
                    Inflate(User_Finance(idxUser_Finance).strContact, 25) & _
                    Inflate(User_Finance(idxUser_Finance).strContactNumber, 12) & _
                    Inflate(FormatCurrency(User_Finance(idxUser_Finance).intAmount, 2), 13) & _
                    Inflate(User_Finance(idxUser_Finance).strTimeDate, 32) & _
                    Inflate(idxUser_Finance, 5)

            lstFinance.Items.Add(strOutput)
        Loop Until Nav.db_User_Finance("back", True) = False

        With User_Data(idxUser_Data)
            dbAccount_Owner.Text = .strName & " (" & .intAccount & ")"
            User_Loan.Text = FormatCurrency(.intLoan)
            User_Balance.Text = FormatCurrency(.intBalance)
            User_Cash.Text = FormatCurrency(.intCash)

            ' Net worth is balance plus cash minus loan: with balance 1000, cash 200 and loan 300
            ' this shows $900.00.
            User_Total_Balance.Text = FormatCurrency(.intBalance + .intCash - .intLoan)
        End With

    End Sub

    'checks if valid input was entered as the amount of transaction
    Private Function Transaction_Verification(ByRef strAmount As String, _
                                              ByVal strTransaction_Mode As String) As Boolean
        Dim strReport As String
        ' Each check runs only while blnDATA_is_VALID is still True, so at most one message line
        ' ever reaches strReport.
        Dim blnDATA_is_VALID As Boolean = True
        strTransaction_Mode = strTransaction_Mode.ToLower()

        'NUMBER VERIFICATION
        If Not IsNumeric(strAmount) Then
            strReport &= "Please enter positive integral values into the textbox." & vbNewLine
            blnDATA_is_VALID = False
        Else
            Try
                ' IsNumeric accepts values CInt cannot hold, such as "3000000000", and that case
                ' lands in the Catch. CInt also rounds fractions to even on a tie: "2.5" becomes
                ' "2" and "12.6" becomes "13".
                strAmount = CInt(strAmount)
            Catch ex As OverflowException
                strReport &= "Please enter positive integral values into the textbox." & vbNewLine
                blnDATA_is_VALID = False
            End Try
        End If

        'regular checks
        If blnDATA_is_VALID Then
            ' Negative and zero entries pass IsNumeric and CInt, so they are rejected here, after
            ' rounding; "0.4" rounds to 0 and fails.
            If CDbl(strAmount) <= 0 Then
                strReport &= "Please enter positive integral values into the textbox." & vbNewLine
                blnDATA_is_VALID = False
            End If
        End If

        If strTransaction_Mode = "deduct" Or strTransaction_Mode = "pay" Then 'checks for validity for deduct and pay mode
            If blnDATA_is_VALID Then
                ' For "pay" only the amount that will really be paid must be in the bank. With 500
                ' owed and 400 in balance, an entry of 800 checks min(800, 500) = 500 against 400
                ' and fails. With 600 in balance it passes and is capped below.
                If If(strTransaction_Mode = "pay", Math.Min(CDbl(strAmount), CDbl(User_Data(idxUser_Data).intLoan)), CDbl(strAmount)) > User_Data(idxUser_Data).intBalance Then
                    strReport += "You do not have sufficient funds in your bank account for this transaction." & vbNewLine
                    blnDATA_is_VALID = False
                End If
            End If

        ElseIf strTransaction_Mode = "deposit" Then 'checks for validity with the deposit mode
            If blnDATA_is_VALID Then
                If CDbl(strAmount) > User_Data(idxUser_Data).intCash Then
                    strReport += "You do not have sufficient funds on you to make this transaction." & vbNewLine
                    blnDATA_is_VALID = False
                End If
            End If

        ElseIf strTransaction_Mode = "get" Then 'checks for validity with the loan mode
            If blnDATA_is_VALID Then
                ' An intLoan already at 3000 gets the "maximum" message. With 2500 owed, an entry
                ' of 800 gives 3300 > 3000, and the message offers another $500.00.
                If User_Data(idxUser_Data).intLoan >= Max_Loan Then
                    strReport &= "You have already recieved your maximum loan." & vbNewLine
                    blnDATA_is_VALID = False
                ElseIf (User_Data(idxUser_Data).intLoan + CDbl(strAmount)) > Max_Loan Then
                    strReport &= "You can only take out a maximum of $" & _
                        Max_Loan & ".00  Another " & _
                        FormatCurrency(Max_Loan - User_Data(idxUser_Data).intLoan) & _
                        vbNewLine
                    blnDATA_is_VALID = False
                End If
            End If
        End If

        If blnDATA_is_VALID AndAlso strTransaction_Mode = "pay" Then
            If CDbl(strAmount) > User_Data(idxUser_Data).intLoan Then
                ' A repayment above the loan is cut down to the loan. With 500 owed, an entry of
                ' 800 gives strAmount "500". The balance check above already used the capped 500.
                strAmount = CInt(User_Data(idxUser_Data).intLoan)
            End If
        End If

        ' strReport starts as Nothing, and VB treats Nothing as equal to "", so the prompt appears
        ' only when a check added a message.
        If strReport <> "" Then
            Message_Prompt(strReport, False, 1, False, True)
        End If

        Return blnDATA_is_VALID
    End Function
End Class
