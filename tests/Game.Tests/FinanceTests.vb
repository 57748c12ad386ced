' Drives the Finance window the way a player would and checks how money moves between cash, bank
' and loan. Helpers open the window through the desktop icon's protected OnClick and carry out
' each operation as a parent button, a child button, an amount, then the parent button again.
' Tests compare the fields of User_Data at idxUser_Data before and after each step, the newest
' entry at the top of lstFinance, and the prompts the fixture records for refused amounts.
Imports System.Reflection
Imports NorlaLor
Imports Xunit

<Collection("Game")>
Public Class FinanceTests
    Private ReadOnly Game As GameFixture

    Public Sub New(ByVal Fixture As GameFixture)
        Game = Fixture
    End Sub

    ''' <summary>Opens Finance from its desktop icon and waits for the window.</summary>
    Private Function Open_Finance() As Finance
        Dim frmDesktop As mypc_desktop = Game.Open_Form(Of mypc_desktop)()
        ' OnClick is protected on Control, so it is invoked through reflection on
        ' picDesktop_Finance, just as a click on the icon would raise it.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmDesktop.picDesktop_Finance, {EventArgs.Empty})
        Dim Until As Date = Now.AddSeconds(10)
        Do While Game.Open_Form(Of Finance)() Is Nothing AndAlso Now < Until
            Game.Pump(50)
        Loop
        ' Returns Nothing when the window has not shown within 10 seconds; only the first test
        ' asserts on that.
        Return Game.Open_Form(Of Finance)()
    End Function

    ''' <summary>Picks an operation with its parent button and child button, enters the amount and confirms.</summary>
    Private Sub Do_Operation(ByVal btnParent As Button, ByVal btnChild As Button, ByVal strAmount As String, frmFinance As Finance)
        ' The parent button both opens its group and confirms the amount, so the order of these
        ' four steps matters.
        btnParent.PerformClick()
        btnChild.PerformClick()
        frmFinance.Operation_Amount.Text = strAmount
        btnParent.PerformClick()
    End Sub

    <Fact>
    Public Sub Deposit_And_Deduct_Move_Money_Between_Cash_And_Bank_And_Show_In_The_History()
        Game.Run(Sub()
                     Dim frmFinance As Finance = Open_Finance()
                     Assert.NotNull(frmFinance)
                     With User_Data(idxUser_Data)
                         Dim intCash As Integer = .intCash, intBalance As Integer = .intBalance
                         ' The test does not give the player any money, so it needs at least 300
                         ' in cash to start with.
                         Assert.True(intCash >= 300)
                         Do_Operation(frmFinance.Transaction, frmFinance.Deposit, "300", frmFinance)
                         Assert.Equal(intCash - 300, .intCash)
                         Assert.Equal(intBalance + 300, .intBalance)
                         ' The newest history record sits at index 0.
                         Assert.StartsWith("Deposit", CStr(frmFinance.lstFinance.Items(0)))
                         Do_Operation(frmFinance.Transaction, frmFinance.Deduct, "100", frmFinance)
                         ' The net effect of a 300 deposit and a 100 deduction: for example, cash
                         ' 1000 and balance 0 become 700 and 300, and then 800 and 200.
                         Assert.Equal(intCash - 200, .intCash)
                         Assert.Equal(intBalance + 200, .intBalance)
                         Assert.StartsWith("Deduction", CStr(frmFinance.lstFinance.Items(0)))
                         Assert.Equal(FormatCurrency(.intBalance), frmFinance.User_Balance.Text)
                         Assert.Equal(FormatCurrency(.intCash), frmFinance.User_Cash.Text)
                     End With
                     Close_Finance()
                 End Sub)
    End Sub

    <Fact>
    Public Sub A_Loan_Is_Taken_Into_The_Bank_And_Repaid_From_It()
        Game.Run(Sub()
                     Dim frmFinance As Finance = Open_Finance()
                     With User_Data(idxUser_Data)
                         Dim intLoan As Integer = .intLoan, intBalance As Integer = .intBalance
                         Do_Operation(frmFinance.Loan, frmFinance.Loan_Get, "500", frmFinance)
                         Assert.Equal(intLoan + 500, .intLoan)
                         Assert.Equal(intBalance + 500, .intBalance)
                         Assert.StartsWith("From", CStr(frmFinance.lstFinance.Items(0)))
                         ' Repaying more than is owed pays only what is owed.
                         Do_Operation(frmFinance.Loan, frmFinance.Loan_Pay, CStr(intLoan + 500 + 50), frmFinance)
                         Assert.Equal(0, .intLoan)
                         Assert.Equal(intBalance - intLoan, .intBalance)
                         Assert.StartsWith("To", CStr(frmFinance.lstFinance.Items(0)))
                         Assert.Equal(FormatCurrency(0), frmFinance.User_Loan.Text)
                         ' So does repaying more than the bank holds, when the bank holds what is owed.
                         Do_Operation(frmFinance.Loan, frmFinance.Loan_Get, "500", frmFinance)
                         ' The request is one more than the bank holds, but only the 500 owed is
                         ' paid. The balance therefore returns to intBalance − intLoan.
                         Do_Operation(frmFinance.Loan, frmFinance.Loan_Pay, CStr(.intBalance + 1), frmFinance)
                         Assert.Equal(0, .intLoan)
                         Assert.Equal(intBalance - intLoan, .intBalance)
                     End With
                     Close_Finance()
                 End Sub)
    End Sub

    <Fact>
    Public Sub Amounts_Beyond_The_Cash_The_Balance_Or_The_Loan_Limit_Or_Not_Numbers_Are_Refused()
        Game.Run(Sub()
                     Dim frmFinance As Finance = Open_Finance()
                     With User_Data(idxUser_Data)
                         Dim intCash As Integer = .intCash, intBalance As Integer = .intBalance, intLoan As Integer = .intLoan
                         Dim intRecords As Integer = intUser_Finance_Records
                         ' Clearing the prompts lets the indices below refer only to this test's
                         ' refusals.
                         Game.Prompts.Clear()
                         Do_Operation(frmFinance.Transaction, frmFinance.Deposit, CStr(intCash + 1), frmFinance)
                         ' Cancel leaves the operation after each refusal, so that the next
                         ' Do_Operation starts from the same state.
                         frmFinance.Cancel.PerformClick()
                         Do_Operation(frmFinance.Transaction, frmFinance.Deduct, "ten", frmFinance)
                         frmFinance.Cancel.PerformClick()
                         ' Requests exactly enough to bring the total loan to 3001, which is
                         ' refused with a prompt about the maximum.
                         Do_Operation(frmFinance.Loan, frmFinance.Loan_Get, CStr(3001 - intLoan), frmFinance)
                         frmFinance.Cancel.PerformClick()
                         ' Expects exactly one prompt per refused operation and no others.
                         Assert.Equal(3, Game.Prompts.Count)
                         Assert.Contains("sufficient funds on you", Game.Prompts(0))
                         Assert.Contains("positive integral", Game.Prompts(1))
                         Assert.Contains("maximum", Game.Prompts(2))
                         ' A number too large for the game is refused as well.
                         Do_Operation(frmFinance.Transaction, frmFinance.Deposit, "1e10", frmFinance)
                         frmFinance.Cancel.PerformClick()
                         Assert.Contains("positive integral", Game.Prompts(3))
                         ' A refused operation changes no amount and adds no finance record.
                         Assert.Equal(intCash, .intCash)
                         Assert.Equal(intBalance, .intBalance)
                         Assert.Equal(intLoan, .intLoan)
                         Assert.Equal(intRecords, intUser_Finance_Records)
                     End With
                     Close_Finance()
                 End Sub)
    End Sub
End Class
