' Builds the fixed game data tables when an instance is created: the structures describe programs,
' exploit scripts, operating systems, antivirus names, phreak box delays and security units. The
' public arrays and records are filled once by Setup, which the Run_Setup field initializer
' triggers, so every table is populated before any caller reaches it. The constants hold story
' texts, contact strings and scaling factors that are compiled straight into the code that uses
' them. Two public functions build order e-mail bodies from their arguments, and one of them also
' reads the current user's name.
Imports NorlaLor.GD
''' <summary>
''' Friend limits the class to its own assembly. Every table here is an instance field, not Shared,
''' so each New Constant_Configurations runs Setup again and holds its own separate copy of all the
''' data.
''' </summary>
Friend Class Constant_Configurations

#Region " Structures "
    ''' <summary>
    ''' Members declared with Dim inside a Structure are Public. Because structures are value types,
    ''' reading an element out of an array into a local copies it, and changing that local leaves
    ''' the array entry as it was.
    ''' </summary>
    Structure sctApplications
        Dim Name As String                   'The name of the program
        Dim Description As String            'Information stored about the program
        Dim Distribution_File As String      'Distribution File Location for Creation
        Dim Preset_Relation As String        'Used to search for applications
    End Structure
    ''' <summary>
    ''' Has no Preset_Relation field, so unlike an sctApplications entry an exploit entry carries no
    ''' relation key, only a name, a description and a file name.
    ''' </summary>
    Structure sctExploits
        Dim Name As String                   'The name of the program
        Dim Description As String            'Information stored about the program
        Dim Distribution_File As String      'Distribution File Location for Creation
    End Structure
    ''' <summary>
    ''' Each path assigned in Setup_Operating_Systems ends in a backslash, so a file name can be
    ''' appended with plain concatenation and no separator.
    ''' </summary>
    Structure sctOperating_System_Paths
        Dim Programs_DIR As String           'Example c:\programs\
        Dim System_DIR As String             'Example c:\macross\system\
        Dim Documents_DIR As String          'Example c:\documents\User\
    End Structure
    ''' <summary>
    ''' Paths is a nested structure held by value, so Setup_Operating_Systems can assign
    ''' OS(n).Paths.Programs_DIR directly; array elements are variables, so the change lands in the
    ''' array itself.
    ''' </summary>
    Structure sctOperating_Systems
        Dim Name As String                   'The name of the Operating System
        Dim Paths As sctOperating_System_Paths  'The location of all the system folders
        Dim Min_Operating_Integrity As Short    'The minimum integrity needed to boot the OS
        Dim Runs_On_Percent_Of_Public_Boxes As Short    'How often you run into it
    End Structure
    ''' <summary>
    ''' The six names sit in separate fields, not in an array, so code cannot loop over them by
    ''' index; each one has to be named as AV0 through AV5.
    ''' </summary>
    Structure sctAntivirus_Software
        Dim AV0 As String
        Dim AV1 As String
        Dim AV2 As String
        Dim AV3 As String
        Dim AV4 As String
        Dim AV5 As String
    End Structure
    ''' <summary>
    ''' Preset_Relation here is a short lowercase key, and all nineteen keys set in
    ''' Setup_Preset_Programs are distinct from each other and from the keys in Applications.
    ''' </summary>
    Structure sctPreset_Programs
        Dim Name As String                   'The name of the program
        Dim Preset_Relation As String        'Used when directories are referenced to preset programs to determine FileType
        Dim General_Install_Probability As Short    'The probability that it will be installed
    End Structure
    ''' <summary>
    ''' The trailing numbers are only notes that match what Setup_Phreakboxes assigns. Until that
    ''' routine runs, every field is zero, and changing a value there leaves these notes out of
    ''' step.
    ''' </summary>
    Structure sctPhreakbox_Delays
        Dim Chrome_L1 As Short      '15
        Dim Chrome_L2 As Short      '20
        Dim Chrome_L3 As Short      '25
        Dim Black_L1 As Short       '9
        Dim Black_L2 As Short       '15
        Dim Black_L3 As Short       '21
        Dim Dayglo_Box As Short     '30
        Dim Blotto_Box As Short     '12
        Dim Dark_Box As Short       '15
        Dim Noise_Box As Short      '18
        Dim Clear_Box As Short       '15
        Dim Static_Box As Short      '12
    End Structure
    ''' <summary>
    ''' The prefixes do not match the types: decAccuracy and decDamage are Double, not Decimal, and
    ''' intDefault_ETA is a Short. Setup_Security_Units stores accuracy and damage as fractions
    ''' between 0.1 and 0.65.
    ''' </summary>
    Structure sctSecurity
        Dim intDefault_ETA As Short
        Dim decAccuracy As Double
        Dim decDamage As Double
    End Structure
#End Region

#Region " Constants "
    ''' <summary>
    ''' Public Const values are replaced by their literal text in every place that uses them, so a
    ''' change here takes effect only when that code is compiled again.
    ''' </summary>
    Public Const strNaces_Email As String = "cnace@daemon.net"
    Public Const strVinces_Email As String = "vinni_volt@ionix.net"
    Public Const strDemetriuses_Email As String = "dmordecai@ionix.net"
    Public Const strDemetriuses_Fullname As String = "Demetrius Mordecai"
    Public Const strDarrelles_Email As String = "admin@solidsoftware.com"
    Public Const strNaces_Fullname As String = "Charles Nace"
    Public Const strNaces_Banknumber As String = "83585"
    Public Const strArmstrongs_Fullname As String = "Richard Armstrong"
    Public Const strVinces_Fullname As String = "Vince Volterra"
    Public Const strDarrelles As String = "Darrell Baker"
    Public Const strArmstrongs_Email As String = "rarmstrong@fbi.gov"
    ''' <summary>
    ''' These narrative constants are single long literals; the two story texts in this one and the
    ''' next contain no placeholder or bracket token.
    ''' </summary>
    Public Const strFBI_Arrested_You As String = "During the night, the police and FBI had stormed your apartment.  Shortly after they arrested you, the FBI sits you down in a small room and demands answers to questions you know nothing of.  They keep interrogating you and bring up the hard facts.  They had traced your IP address, recorded DNS and ISP logs, and verified their findings with information from the very computer Demetrius gave you.  All of their evidence points to your direct involvement in the recent high-tech digital crimes against some of the largest corporations in the world.  It was then that you realized Demetrius had set you up to deliberately take this fall."
    Public Const strMeeting_With_Vince As String = "After being tried for obstruction of justice and violations of the computer crimes act, you were sentenced to 4 years in jail; after 6 months all charges were surprisingly dropped and you were set free.  You arranged to meet with Vince because you want to know who got you out of prison; in addition, you are determined to put Demetrius in a cage of his own.  Vince doesn’t know who changed your prison records; but he does agree that Demetrius’s actions were shady and all of his crew believes something must be done; however, they are too afraid to do something about it from the inside.  Vince gets you setup with the only notebook he can spare and after about an hour contemplating the future you receive a very enticing e-mail."
    ''' <summary>
    ''' VB string literals have no escape sequences, so each \n here stays as a backslash followed
    ''' by n and becomes a line break only if the code showing the text replaces it. The %USER and
    ''' %SOURCE tokens and the bracketed tags are likewise left as plain text.
    ''' </summary>
    Public Const strSecretary_Sends_Info As String = "Hi %USER, this is Mr. Nace's Secretary.\n-\nApparently Mr. Nace was murdered during the night.  The rest of us here at %SOURCE are still very shaken up by this news because Charles Nace was a good man.  We will miss him.  I am sending this to you now because it was in his outbox.  \n\n\nSubject [The Truth Your’re Looking For]\nContents --------------------------V\n\n> %USER you have well proven yourself.  Apparently\n> there is nothing you can't do and I am truly \n> grateful for your services.  As I promised I will\n> give you the truth your looking for about Mordecai.\n> I believe it all started 3 years ago when I met\n> \DskO<yeA\n> !pPzPZ4¡dSTWnd:\n> QZwgvciis\n> S|*2<\n\nPCQ Active E-Mail Scanner has quarantined the (vtoli.wrm)[VINCE SENDS DEME INFO][WAIT TILL MORNING]"
    ''' <summary>
    ''' Ends in a bracketed tag with no space before it; the constant stores it as ordinary
    ''' characters along with the message.
    ''' </summary>
    Public Const strVince_Sends_Info As String = "Hey %USER,\nI heard about Nace getting wasted last night and I knew you were doing work for him so I just wanted to e-mail you and say I’m sorry.  If I can do anything don’t hesitate to ask.  If it’s any reconciliation, maybe you could assist my team out for a little while.  I can’t say there would be many benefits nor would I be able to pay you that much; however, it may be the right step away from your current situation.  I am going to send you a copy of the briefing to spark your interest.[GENERATE FOOTPRINTING]"
    Public Const strArmstrong_Replies As String = "I don't know who you are but you are clearly a skilled hacker to have reached me with the Ionix Codeword.  It hasn't been in use for months and there are only a few ways you could have found it.  You may know that my name is Richard Armstrong.  I was the mole for Ionix, but after finding out what their inner motives were and how I fit into their plot...  Well no longer!  I have already vowed to stop them; unfortunately though, I have already helped them too much by keeping the FBI non-suspicious.\n\nMaybe you can help me.  I know I am going out on a limb and conceivably revealing myself and the entire operation, but something must be done.  Ionix plans to start a nuclear holocaust, and I am powerless to stop them.  The only good shred of information I have is their main servers IP address, [IONIX MAIN].  Ionix is paranoid over successes and if they even think there is countermeasure building or a security breach, they may launch the strike early.\n\nI realize you will need a great deal of support so I will be on the streets waiting for you with an awesome .... Well, let’s just say it’s the thing you have been waiting for."
    ''' <summary>
    ''' Also ends with a bracketed tag right after the signature line; nothing in this class splits
    ''' the tag from the message.
    ''' </summary>
    Public Const strScript_Kiddies_Email As String = "You Jerk!\n\nWhy did you have to go and remove our account on that FTP server.  Who do you think you are?  You think you’re better than the CyBErFReaKS?  You’re clearly not that good; you didn’t even recognize the proxy relay we had setup.  How do you think we traced you so easily?  You probably didn’t even understand what we left behind in those log files.  NOOB, oh look here!  Is this your bank account number?  I think it is.  Don’t even think about messing with the CyBErFReaKS again or we’ll take you down fast.\n\nPwnage,\n~Untraceable[CYBERFREAKS STEAL MONEY]"
    ''' <summary>
    ''' The four arrest texts differ in whether a hack is mentioned and in the sentence: life for
    ''' the hacking versions of both the violent and the near-death outcomes, ten years for a
    ''' violent arrest, two years for a nonviolent hacking arrest and fifteen years for a near-death
    ''' arrest without hacking.
    ''' </summary>
    Public Const strHacker_Violent_Arrest As String = "The FBI sits you down in a small room and demands answers to questions you are unwilling to answer.  They continue to interrogate you while bringing up the hard facts.  You terrorized a public building.  Administrators to the servers you were hacking traced your IP back to you and after being spotted by security officials, you acted irrationally by shooting them.  Tried to the maximum extent of the law you were sentenced to life in a federal prison without parole."
    Public Const strViolent_Arrest As String = "The FBI sits you down in a small room and demands answers to questions you are unwilling to answer.  They continue to interrogate you while bringing up the hard facts.  Shooting security guards among others after acting suspicious while walking through a security checkpoint and terrorizing a public building led to your arrest.  Tried to the maximum extent of the law you were sentenced to 10 years in a federal prison without parole."
    Public Const strHacker_Nonviolent_Arrest As String = "The FBI sits you down in a small room and demands answers to questions you are unwilling to answer.  They continue to interrogate you while bringing up the hard facts.  You terrorized a public building.  Administrators to the servers you were hacking traced your IP back to the building you had infiltrated.  Tried to the maximum extent of the law you were sentenced to 2 years in a federal prison without parole."
    Public Const strNearly_Killed_Hacking_Arrest As String = "You were wounded too badly to continue fighting.  Life-support systems were nursing you back to a stable condition so that you could await your trial.  The FBI had already collected all the information they needed on your hell you let loose on the Streets.  They obtained your IP address from your hacking expo and video of your assault on local security officials.  Tried to the maximum extent of the law you were sentenced to life in a federal prison without parole."
    Public Const strNearly_Killed_Arrest As String = "You were wounded too badly to continue fighting.  Life-support systems were nursing you back to a stable condition so that you could await your trial.  The FBI had already collected all the information they needed on the hell you let loose on the Streets.  They even obtained video of your assault on local security officers.  Tried to the maximum extent of the law you were sentenced to 15 years in a federal prison without parole."
    ''' <summary>
    ''' Addresses are kept as dotted text, not as a numeric type, so any comparison against them is
    ''' a string comparison and depends on the exact spelling.
    ''' </summary>
    Public Const strVinces_WAN_IP As String = "121.54.97.35"
    Public Const strSS_WAN_IP As String = "20.155.48.10"

    Public Const strPCQ_Assembly_Email_Address As String = "assembly@pcq.com"
    Public Const strPCQ_Orders_Email_Address As String = "orders@pcq.com"
    ''' <summary>
    ''' Begins with the Programs_DIR assigned to OS(0) and OS(1) and ends in a backslash like those
    ''' paths, so a file name can be added directly.
    ''' </summary>
    Public Const strPCQ_Vault_Directory As String = "c:\programs\pcq\vault\"

    ''' <summary>
    ''' The D suffix makes each literal a Decimal, so these factors keep exact base-10 digits
    ''' instead of passing through Double rounding.
    ''' </summary>
    Public Const decBuild_Time_Factor As Decimal = 0.00543D
    Public Const decPrice_Scaling_Factor As Decimal = 0.06147465D
    ''' <summary>
    ''' Equals exactly 1/1024, so multiplying by it divides by 1024: for example, 2048 times this
    ''' factor gives 2 and 512 gives 0.5.
    ''' </summary>
    Public Const decKilobite_Scaling_Factor As Decimal = 0.0009765625D
#End Region

#Region " Variables "
    ''' <summary>
    ''' A VB array declaration gives the upper bound, not the count, so Applications(26) holds 27
    ''' elements, indices 0 through 26, and Setup_Applications fills every one.
    ''' </summary>
    Public Applications(26) As sctApplications
    ''' <summary>
    ''' Nineteen elements, 0 through 18, all filled by Setup_Preset_Programs.
    ''' </summary>
    Public Preset_Programs(18) As sctPreset_Programs
    ''' <summary>
    ''' Twenty-four elements, 0 through 23, all filled by Setup_Exploits.
    ''' </summary>
    Public Exploit_Scripts(23) As sctExploits
    ''' <summary>
    ''' Four elements, 0 through 3, matching the four entries in Setup_Operating_Systems.
    ''' </summary>
    Public OS(3) As sctOperating_Systems
    ''' <summary>
    ''' Single records rather than arrays; each is filled in place by its own setup routine and
    ''' holds zero or Nothing before that.
    ''' </summary>
    Public Antiviruses As sctAntivirus_Software
    Public Phreakbox_Delays As sctPhreakbox_Delays
    ''' <summary>
    ''' Guards, Officers, FBI and the three SWAT records all share sctSecurity, so any code handling
    ''' one unit type can be given any of the six.
    ''' </summary>
    Public Guards As sctSecurity
    Public Officers As sctSecurity
    Public FBI As sctSecurity
    Public SWAT1 As sctSecurity
    Public SWAT2 As sctSecurity
    Public SWAT3 As sctSecurity
    ''' <summary>
    ''' Five elements, 0 through 4, filled by Setup_Bank_Servers.
    ''' </summary>
    Public BankServer_IPS(4) As String
    ''' <summary>
    ''' Field initializers run in declaration order when an instance is constructed, so the arrays
    ''' above are already allocated when Setup runs. If this line moved above them, the setup
    ''' routines would index arrays that are still Nothing and throw a NullReferenceException.
    ''' </summary>
    Private Run_Setup As Boolean = Setup()

#End Region

#Region " Public Constant Functions "
    ''' <summary>
    ''' Builds the completion e-mail by appending fixed sentences around the two arguments. With
    ''' Virus_Class "worm" and Virus_Name "X", the third line gives "We have completed your order
    ''' for the worm, X.  ". Each sentence ends with two spaces so the next one can be appended
    ''' directly.
    ''' </summary>
    Public Function MSGOrdered_Virus_Complete(ByVal Virus_Name As String, ByVal Virus_Class As String) As String
        Dim strContents As String

        ' strContents starts as Nothing, and VB string concatenation treats Nothing as empty, so
        ' the first += yields the greeting alone. The name is taken from the User_Data element at
        ' idxUser_Data, so that index has to point at a valid entry when this runs.
        strContents += "Hello " & User_Data(idxUser_Data).strName & "," & vbNewLine & vbNewLine
        strContents += "This is an automated confirmation e-mail from PCQ Inc.  "
        strContents += "We have completed your order for the " & Virus_Class & ", " & Virus_Name & ".  "
        strContents += "Your " & Virus_Class & " has been attached to this e-mail in a secured self extracting executable.  "
        ' Virus_Class ends this line with no trailing space, and the next line begins with one, so
        ' the two pieces join as "The worm will be ...".
        strContents += "All you have to do is save this attachment to your hard drive and run it.  The " & Virus_Class
        strContents += " will be securely stored in your PCQ vault.  "
        strContents += "Just remember, if you are ever caught using any malicious code designed by Viral Tech Inc.,"
        strContents += " we are to remain anonymous."

        ' Assigning to the function name sets the return value; End Function then returns the full
        ' text.
        MSGOrdered_Virus_Complete = strContents
    End Function
    ''' <summary>
    ''' Builds the order-received e-mail from its three arguments only and reads no user data.
    ''' Virus_Name appears twice, once after Virus_Class and once before the estimated date.
    ''' </summary>
    Public Function MSGOrdered_Virus_Confirmation(ByVal Virus_Name As String, ByVal Virus_Class As String, ByVal Proccess_Date As String) As String
        Dim strContents As String

        strContents += "Thank you for purchasing from PCQ Inc." & vbNewLine & vbNewLine
        strContents += "This e-mail is an automated confirmation, verifying that we have received your order.  "
        strContents += "We will be building your " & Virus_Class & ", " & Virus_Name & ", over the next few hours.  "
        strContents += "Based on our current workload and other projects in the progress, we are estimating "
        ' Proccess_Date is inserted exactly as given, with no parsing or formatting, so the caller
        ' decides how the date looks; two line breaks then separate it from the sign-off.
        strContents += Virus_Name & " to be completed around " & Proccess_Date & vbNewLine & vbNewLine
        strContents += "Thanks, VP"

        MSGOrdered_Virus_Confirmation = strContents
    End Function
#End Region

#Region " Private Functions "
    ''' <summary>
    ''' Calls each table filler once. None of them reads another's output, since each writes only
    ''' its own field, so the order of calls here is free. Returning True only gives the Run_Setup
    ''' initializer a value to store.
    ''' </summary>
    Private Function Setup() As Boolean
        Call Setup_Operating_Systems()
        Call Setup_Antivirus_Packages()
        Call Setup_Preset_Programs()
        Call Setup_Applications()
        Call Setup_Exploits()
        Call Setup_Security_Units()
        Call Setup_Phreakboxes()
        Call Setup_Bank_Servers()

        ' Nothing in this class reads Run_Setup afterwards; the field exists so that Setup runs as
        ' part of construction.
        Setup = True
    End Function
    ''' <summary>
    ''' Fills all nineteen preset program slots with a display name, a lowercase relation key and an
    ''' install probability. Unlike the operating system percentages, these probabilities total 315
    ''' rather than 100, so each one stands for its own program and they do not divide a single
    ''' whole. The highest is 35 at index 17 and the lowest is 5 at indices 2 and 3.
    ''' </summary>
    Private Sub Setup_Preset_Programs()
        Preset_Programs(0).Name = "AByte"
        Preset_Programs(0).Preset_Relation = "abyte"
        Preset_Programs(0).General_Install_Probability = 15

        Preset_Programs(1).Name = "Document Pro"
        Preset_Programs(1).Preset_Relation = "docpro"
        Preset_Programs(1).General_Install_Probability = 28

        Preset_Programs(2).Name = "Employ"
        Preset_Programs(2).Preset_Relation = "employee"
        Preset_Programs(2).General_Install_Probability = 5

        Preset_Programs(3).Name = "EZ Inventory"
        Preset_Programs(3).Preset_Relation = "ezi"
        Preset_Programs(3).General_Install_Probability = 5

        Preset_Programs(4).Name = "IAE Mailserver"
        Preset_Programs(4).Preset_Relation = "iae"
        Preset_Programs(4).General_Install_Probability = 15

        Preset_Programs(5).Name = "Invent Manager"
        Preset_Programs(5).Preset_Relation = "invent"
        Preset_Programs(5).General_Install_Probability = 20

        Preset_Programs(6).Name = "Jump Server"
        Preset_Programs(6).Preset_Relation = "jumpserver"
        Preset_Programs(6).General_Install_Probability = 20

        Preset_Programs(7).Name = "Memolite"
        Preset_Programs(7).Preset_Relation = "memolite"
        Preset_Programs(7).General_Install_Probability = 32

        Preset_Programs(8).Name = "Samba HTTP"
        Preset_Programs(8).Preset_Relation = "samba"
        Preset_Programs(8).General_Install_Probability = 10

        Preset_Programs(9).Name = "Shout Server"
        Preset_Programs(9).Preset_Relation = "shout"
        Preset_Programs(9).General_Install_Probability = 15

        Preset_Programs(10).Name = "VNC Server"
        Preset_Programs(10).Preset_Relation = "vnc"
        Preset_Programs(10).General_Install_Probability = 20

        Preset_Programs(11).Name = "Workgroup Mailer"
        Preset_Programs(11).Preset_Relation = "wgmailer"
        Preset_Programs(11).General_Install_Probability = 15

        Preset_Programs(12).Name = "FTP SerV"
        Preset_Programs(12).Preset_Relation = "ftpservice"
        Preset_Programs(12).General_Install_Probability = 10

        Preset_Programs(13).Name = "VA Accountant"
        Preset_Programs(13).Preset_Relation = "vaaccount"
        Preset_Programs(13).General_Install_Probability = 10

        Preset_Programs(14).Name = "NET Inventory"
        Preset_Programs(14).Preset_Relation = "netinv"
        Preset_Programs(14).General_Install_Probability = 8

        Preset_Programs(15).Name = "Lightning FTP"
        Preset_Programs(15).Preset_Relation = "ftpzl"
        Preset_Programs(15).General_Install_Probability = 10

        Preset_Programs(16).Name = "PaintShop"
        Preset_Programs(16).Preset_Relation = "paintshop"
        Preset_Programs(16).General_Install_Probability = 27

        Preset_Programs(17).Name = "WEB Explorer"
        Preset_Programs(17).Preset_Relation = "iexplorer"
        Preset_Programs(17).General_Install_Probability = 35

        Preset_Programs(18).Name = "Mouse Ware"
        Preset_Programs(18).Preset_Relation = "logitec"
        Preset_Programs(18).General_Install_Probability = 15
    End Sub
    ''' <summary>
    ''' Fills the application table in fixed index ranges: 0 to 9 are antivirus versions, 10 and 11
    ''' scanners, 12 and 13 brute force generators, 14 to 18 decrypters, 19 to 23 encrypters and 24
    ''' to 26 archivers. Within each range, a higher index is a later version.
    ''' </summary>
    Private Sub Setup_Applications()
        ' Shared opening sentence for the first ten descriptions; each of those entries adds only
        ' its own version sentence after it.
        Dim strTemp As String = "The PCQuarantine series of antivirus systems establish the benchmark for antivirus protection worldwide.  "

        'Setup Antivirus Software
        Applications(0).Name = "PCQ V1.0"
        ' The tier named in the version sentence changes at fixed points: indices 0 to 2 are
        ' minimal, 3 to 5 intermediate, 6 to 8 superior and 9 ultimate.
        Applications(0).Description = strTemp & "Version 1.0 offers minimal protection."
        Applications(0).Distribution_File = "pcqv1.exe"
        Applications(0).Preset_Relation = "pcq1"

        Applications(1).Name = "PCQ V2.0"
        Applications(1).Description = strTemp & "Version 2.0 offers minimal protection."
        Applications(1).Distribution_File = "pcqv2.exe"
        Applications(1).Preset_Relation = "pcq2"

        Applications(2).Name = "PCQ V3.0"
        Applications(2).Description = strTemp & "Version 3.0 offers minimal protection."
        Applications(2).Distribution_File = "pcqv3.exe"
        Applications(2).Preset_Relation = "pcq3"

        Applications(3).Name = "PCQ V4.0"
        Applications(3).Description = strTemp & "Version 4.0 offers intermediate protection."
        Applications(3).Distribution_File = "pcqv4.exe"
        Applications(3).Preset_Relation = "pcq4"

        Applications(4).Name = "PCQ V5.0"
        Applications(4).Description = strTemp & "Version 5.0 offers intermediate protection."
        Applications(4).Distribution_File = "pcqv5.exe"
        Applications(4).Preset_Relation = "pcq5"

        Applications(5).Name = "PCQ V6.0"
        Applications(5).Description = strTemp & "Version 6.0 offers intermediate protection."
        Applications(5).Distribution_File = "pcqv6.exe"
        Applications(5).Preset_Relation = "pcq6"

        Applications(6).Name = "PCQ V7.0"
        Applications(6).Description = strTemp & "Version 7.0 offers superior protection."
        Applications(6).Distribution_File = "pcqv7.exe"
        Applications(6).Preset_Relation = "pcq7"

        Applications(7).Name = "PCQ V8.0"
        Applications(7).Description = strTemp & "Version 8.0 offers superior protection."
        Applications(7).Distribution_File = "pcqv8.exe"
        Applications(7).Preset_Relation = "pcq8"

        Applications(8).Name = "PCQ V9.0"
        Applications(8).Description = strTemp & "Version 9.0 offers superior protection."
        Applications(8).Distribution_File = "pcqv9.exe"
        Applications(8).Preset_Relation = "pcq9"

        Applications(9).Name = "PCQ V10.0"
        Applications(9).Description = strTemp & "The Elite Version offers ultimate protection."
        Applications(9).Distribution_File = "pcqv10.exe"
        Applications(9).Preset_Relation = "pcq10"

        'Setup Network Scanners
        Applications(10).Name = "SLY Port Scanner"
        ' The relation keys from here on are descriptive lowercase words, and for the versioned
        ' groups they end in their version number, such as decrypt1 to decrypt5.
        Applications(10).Description = "This simple TCP security port scanner is built to analyze hosts and all of their different services."
        Applications(10).Distribution_File = "port_scanner.exe"
        Applications(10).Preset_Relation = "pscan"

        Applications(11).Name = "Net Scan"
        Applications(11).Description = "This IP scanner and Network Mapper uses advanced techniques for probing networks filled with IP filters, firewalls, routers, and other obstacles."
        Applications(11).Distribution_File = "ip_scanner.exe"
        Applications(11).Preset_Relation = "ipscan"

        'Setup Brute Force Generators
        Applications(12).Name = "LGN Generator"
        ' Descriptions are plain display text; no number in them is read as data by this class.
        Applications(12).Description = "Not your standard Brute force cracker, this beast was able to crack RSA RC5-48 at the peak rate of 7 thousand keys per second."
        Applications(12).Distribution_File = "generator.exe"
        Applications(12).Preset_Relation = "login_generator"

        Applications(13).Name = "Force Library"
        Applications(13).Description = "An exceptional brute force library generator for anyone wanting unauthorized system access."
        Applications(13).Distribution_File = "library.exe"
        Applications(13).Preset_Relation = "library_generator"

        'Setup Cipher Studio
        Applications(14).Name = "Cipher Studio V1"
        Applications(14).Description = "This Decrypter is a robust engine built upon Field Programmable Gate Array technology."
        Applications(14).Distribution_File = "cipher_v1.exe"
        Applications(14).Preset_Relation = "decrypt1"

        Applications(15).Name = "Cipher Studio V2"
        Applications(15).Description = "This new version offers near linear performance gains over v1 with recoded accelerator arrays."
        Applications(15).Distribution_File = "cipher_v2.exe"
        Applications(15).Preset_Relation = "decrypt2"

        Applications(16).Name = "Cipher Studio V3"
        Applications(16).Description = "This new version offers near linear performance gains over v2 with recoded accelerator arrays."
        Applications(16).Distribution_File = "cipher_v3.exe"
        Applications(16).Preset_Relation = "decrypt3"

        Applications(17).Name = "Cipher Studio V4"
        Applications(17).Description = " This new version offers near linear performance gains over v3 with recoded accelerator arrays."
        Applications(17).Distribution_File = "cipher_v4.exe"
        Applications(17).Preset_Relation = "decrypt4"

        Applications(18).Name = "Cipher Studio V5"
        Applications(18).Description = "This latest version to the Cipher Studio genre offers optimal CPU:array ratio determined by your specific algorithm mix to optimize throughput and job distribution."
        Applications(18).Distribution_File = "cipher_v5.exe"
        Applications(18).Preset_Relation = "decrypt5"

        'Setup Subcrypt Suite
        Applications(19).Name = "Subcrypt V1"
        Applications(19).Description = "Your standard PGP encryption algorithm used on your personal key provides security."
        Applications(19).Distribution_File = "subcrypt_v1.exe"
        Applications(19).Preset_Relation = "subcrypt1"

        Applications(20).Name = "Subcrypt V2"
        Applications(20).Description = "This package contains a private key along with all required ciphers for transmition providing better protection and speed then Subcrypt V1."
        Applications(20).Distribution_File = "subcrypt_v2.exe"
        Applications(20).Preset_Relation = "subcrypt2"

        Applications(21).Name = "Subcrypt V3"
        Applications(21).Description = "This package contains a symmetric key algorithm which provides significantly more protection and speed then either private or public key methods."
        Applications(21).Distribution_File = "subcrypt_v3.exe"
        Applications(21).Preset_Relation = "subcrypt3"

        Applications(22).Name = "Subcrypt V4"
        Applications(22).Description = "This package contains an enhanced symmetric key algorithm that utilizes digital certificates to speed up the process."
        Applications(22).Distribution_File = "subcrypt_v4.exe"
        Applications(22).Preset_Relation = "subcrypt4"

        Applications(23).Name = "Subcrypt V5"
        Applications(23).Description = "This package contains the Industry standard in Dual Layer Multi-threading to expedite the encryption process making this the fastest encrypter yet conceived."
        Applications(23).Distribution_File = "subcrypt_v5.exe"
        Applications(23).Preset_Relation = "subcrypt5"

        'Setup Archiving System
        Applications(24).Name = "Solidify V1.1"
        ' The three archiver entries differ only in name, description, file name and a relation
        ' key ending in 1, 2 or 3.
        Applications(24).Description = "This file compression suite uses the tried and true Huffman algorithm, for those not in a rush."
        Applications(24).Distribution_File = "solidify_v1.1.exe"
        Applications(24).Preset_Relation = "archiver1"

        Applications(25).Name = "Solidify V1.2"
        Applications(25).Description = "This file compression suite uses the improved LZW algorithm with significant performance increases."
        Applications(25).Distribution_File = "solidify_v1.2.exe"
        Applications(25).Preset_Relation = "archiver2"

        Applications(26).Name = "Solidify V1.3"
        Applications(26).Description = "This file compression suite uses the revolutionary CCITT group 3 & 4 algorithms for ultra fast run times."
        Applications(26).Distribution_File = "solidify_v1.3.exe"
        Applications(26).Preset_Relation = "archiver3"
    End Sub
    ''' <summary>
    ''' Fills all twenty-four exploit entries with a name, a script file name ending in .scp and a
    ''' description. The bracketing comments group the entries, and the array index is the only
    ''' thing that identifies each entry in this class.
    ''' </summary>
    Private Sub Setup_Exploits()
        'Setup connection hijacking
        Exploit_Scripts(0).Name = "TCP Multiplexer Exploit Script"
        Exploit_Scripts(0).Distribution_File = "tcp_multiplexer.scp"
        Exploit_Scripts(0).Description = "This script overflows the binary from the multiplexer sending commands direct to the console through binary."

        'Setup client hijacking
        Exploit_Scripts(1).Name = "Managment_Utility Exploit Script"
        Exploit_Scripts(1).Distribution_File = "managment_utility.scp"
        Exploit_Scripts(1).Description = "This script uses the bug in the memory of the managemnt database to run commands."

        Exploit_Scripts(2).Name = "File Transfer Protocol Exploit Script"
        Exploit_Scripts(2).Distribution_File = "ftp.scp"
        Exploit_Scripts(2).Description = "This script uploads a file to a remote machine and runs it using ActiveX controls."

        Exploit_Scripts(3).Name = "Secure Shell Host Exploit Script"
        Exploit_Scripts(3).Distribution_File = "ssh.scp"
        Exploit_Scripts(3).Description = "This script overloads remote machine's buffer via SSH connection forcing commands into the run queue."

        Exploit_Scripts(4).Name = "Simple Mail Transfer Protocol Exploit Script"
        Exploit_Scripts(4).Distribution_File = "smtp.scp"
        Exploit_Scripts(4).Description = "This script overloads the mail system giving complete access to the root account"

        Exploit_Scripts(5).Name = "Telnet Exploit Script"
        Exploit_Scripts(5).Distribution_File = "telnet.scp"
        Exploit_Scripts(5).Description = "This script overloads the remote machine's buffer via telnet forcing commands into the run queue."

        Exploit_Scripts(6).Name = "Route Access Exploit Script"
        Exploit_Scripts(6).Distribution_File = "route_access.scp"
        Exploit_Scripts(6).Description = "This script uploads a file to a remote machine and runs it using routing access."

        Exploit_Scripts(7).Name = "Messaging Exploit Script"
        Exploit_Scripts(7).Distribution_File = "messaging.scp"
        Exploit_Scripts(7).Description = "This script disguises commands as authorized messages allowing them to be used by message processing modules."

        Exploit_Scripts(8).Name = "Tacas Exploit Script"
        Exploit_Scripts(8).Distribution_File = "tacas.scp"
        Exploit_Scripts(8).Description = "This script overloads remote machine's buffer via TACAS forcing commands into the run queue."

        Exploit_Scripts(9).Name = "Finger Exploit Script"
        Exploit_Scripts(9).Distribution_File = "finger.scp"
        Exploit_Scripts(9).Description = "This script uses a FINGER request to slip messages to a remote machine via FINGER database."

        Exploit_Scripts(10).Name = "Netbios Exploit Script"
        Exploit_Scripts(10).Distribution_File = "netbios.scp"
        Exploit_Scripts(10).Description = "This script uses a series of known NETBIOS exploits to gain access to network shares and force execution."

        Exploit_Scripts(11).Name = "Unisys Exploit Script"
        Exploit_Scripts(11).Distribution_File = "unisys_audit.scp"
        Exploit_Scripts(11).Description = "This script uses Unisys protocols to fool a remote machine into accepting commands."

        Exploit_Scripts(12).Name = "Remote MT Protocol Exploit Script"
        Exploit_Scripts(12).Distribution_File = "remote_mt.scp"
        Exploit_Scripts(12).Description = "This script works by giving the remote systems full access to the root account."

        Exploit_Scripts(13).Name = "IPX Protocol Exploit Script"
        Exploit_Scripts(13).Distribution_File = "ipx.scp"
        Exploit_Scripts(13).Description = "This script uses an IPX network address spoofer to fool a machine into accepting commands."

        Exploit_Scripts(14).Name = "Sun IPS Protocol Exploit Script"
        Exploit_Scripts(14).Distribution_File = "sun_ipc.scp"
        Exploit_Scripts(14).Description = "This script uses a null network daemon called SUN to gain access to a remote machine's file transfer service."

        Exploit_Scripts(15).Name = "NUTS Boot Server Exploit Script"
        Exploit_Scripts(15).Distribution_File = "nuts_boot.scp"
        Exploit_Scripts(15).Description = "This script forces the system to boot remotley from the root account."

        Exploit_Scripts(16).Name = "Telepath Exploit Script"
        Exploit_Scripts(16).Distribution_File = "telepath.scp"
        Exploit_Scripts(16).Description = "This script downloads a file to a remote machine running a TELEPATH client using FTP protocols."

        Exploit_Scripts(17).Name = "DHCP Server Exploit Script"
        Exploit_Scripts(17).Distribution_File = "dhcp_server.scp"
        Exploit_Scripts(17).Description = "This script overloads remote machine's buffer via DHCP forcing commands into the run queue."

        Exploit_Scripts(18).Name = "Netlogin Exploit Script"
        Exploit_Scripts(18).Distribution_File = "netlogin.scp"
        Exploit_Scripts(18).Description = "This script overloads the login buffer getting root access."

        Exploit_Scripts(19).Name = "Socks Exploit Script"
        Exploit_Scripts(19).Distribution_File = "socks.scp"
        Exploit_Scripts(19).Description = "This script uses the socks unprotected buffers to send commands to the console."

        'Setup link hijacking
        Exploit_Scripts(20).Name = "Data Link Switch Exploit Script"
        Exploit_Scripts(20).Distribution_File = "data_link.scp"
        Exploit_Scripts(20).Description = "This script links its self to the data going out the port filrtering passwords and loging in as root."

        Exploit_Scripts(21).Name = "Wingate Server Exploit Script"
        Exploit_Scripts(21).Distribution_File = "wingate.scp"
        Exploit_Scripts(21).Description = "This script uses an overflow to crack the wingate password security giving full access rights remotely."

        'Setup connection hijacking
        Exploit_Scripts(22).Name = "Novell Exploit Script"
        Exploit_Scripts(22).Distribution_File = "novell.scp"
        Exploit_Scripts(22).Description = "This script overloads remote machine's buffer via Novell connections forcing commands into the run queue."

        'Setup connection hijacking
        Exploit_Scripts(23).Name = "Real Secure Exploit Script"
        Exploit_Scripts(23).Distribution_File = "real_secure.scp"
        Exploit_Scripts(23).Description = "This script uploads files to a machine by faking a subscribe certificate."
    End Sub
    ''' <summary>
    ''' Fills the four operating system entries. The share values 50, 25, 20 and 5 add up to exactly
    ''' 100, and the minimum integrity values fall with the index from 70 to 22. OS(0) and OS(1)
    ''' share one programs folder, and OS(2) uses the same folder for both programs and documents.
    ''' </summary>
    Private Sub Setup_Operating_Systems()
        OS(0).Name = "xsolid"
        OS(0).Paths.Programs_DIR = "c:\programs\"
        OS(0).Paths.System_DIR = "c:\mscore\system\"
        OS(0).Paths.Documents_DIR = "c:\documents\"
        OS(0).Min_Operating_Integrity = 70
        OS(0).Runs_On_Percent_Of_Public_Boxes = 50

        OS(1).Name = "macross"
        OS(1).Paths.Programs_DIR = "c:\programs\"
        OS(1).Paths.System_DIR = "c:\macross\system\"
        OS(1).Paths.Documents_DIR = "c:\documents\user\"
        OS(1).Min_Operating_Integrity = 52
        OS(1).Runs_On_Percent_Of_Public_Boxes = 25

        OS(2).Name = "duradigit"
        ' Programs_DIR and Documents_DIR are both "c:\home\" here, so a file placed in either
        ' folder by path ends up in the same directory.
        OS(2).Paths.Programs_DIR = "c:\home\"
        OS(2).Paths.System_DIR = "c:\kernel\sys\"
        OS(2).Paths.Documents_DIR = "c:\home\"
        OS(2).Min_Operating_Integrity = 30
        OS(2).Runs_On_Percent_Of_Public_Boxes = 20

        OS(3).Name = "fedora"
        OS(3).Paths.Programs_DIR = "c:\home\"
        OS(3).Paths.System_DIR = "c:\proc\sys\"
        OS(3).Paths.Documents_DIR = "c:\home\docs\"
        OS(3).Min_Operating_Integrity = 22
        OS(3).Runs_On_Percent_Of_Public_Boxes = 5
    End Sub
    ''' <summary>
    ''' Sets six fixed antivirus names in the AV0 to AV5 fields; the routine writes nothing else.
    ''' </summary>
    Private Sub Setup_Antivirus_Packages()
        Antiviruses.AV0 = "PCQ"
        Antiviruses.AV1 = "PCVault"
        Antiviruses.AV2 = "BackScan"
        Antiviruses.AV3 = "Naphi_SE"
        Antiviruses.AV4 = "VME_PRO"
        Antiviruses.AV5 = "Zanetha"
    End Sub
    ''' <summary>
    ''' Sets the six security unit records. Accuracy rises from 0.3 for Guards through 0.45 and 0.55
    ''' to 0.65 for each SWAT level, and damage rises from 0.1 to 0.2. Guards have the shortest
    ''' default ETA, 2, compared with 30 for Officers and 45 for FBI.
    ''' </summary>
    Private Sub Setup_Security_Units()
        Guards.decAccuracy = 0.3
        Guards.decDamage = 0.1
        Guards.intDefault_ETA = 2

        Officers.decAccuracy = 0.45
        Officers.decDamage = 0.15
        Officers.intDefault_ETA = 30

        FBI.decAccuracy = 0.55
        FBI.decDamage = 0.2
        FBI.intDefault_ETA = 45

        ' The three SWAT records have the same accuracy and damage and differ only in ETA: 45, 30
        ' and 20, so a higher SWAT number arrives sooner.
        SWAT1.decAccuracy = 0.65
        SWAT1.decDamage = 0.2
        SWAT1.intDefault_ETA = 45

        SWAT2.decAccuracy = 0.65
        SWAT2.decDamage = 0.2
        SWAT2.intDefault_ETA = 30

        SWAT3.decAccuracy = 0.65
        SWAT3.decDamage = 0.2
        SWAT3.intDefault_ETA = 20
    End Sub
    ''' <summary>
    ''' Sets the twelve delay values that the structure's trailing notes list. Within the Chrome and
    ''' Black series the delay rises with the level, by 5 per level for Chrome (15, 20, 25) and by 6
    ''' per level for Black (9, 15, 21).
    ''' </summary>
    Private Sub Setup_Phreakboxes()
        Phreakbox_Delays.Chrome_L1 = 15
        Phreakbox_Delays.Chrome_L2 = 20
        Phreakbox_Delays.Chrome_L3 = 25
        Phreakbox_Delays.Black_L1 = 9
        Phreakbox_Delays.Black_L2 = 15
        Phreakbox_Delays.Black_L3 = 21
        Phreakbox_Delays.Dayglo_Box = 30
        Phreakbox_Delays.Blotto_Box = 12
        Phreakbox_Delays.Dark_Box = 15
        Phreakbox_Delays.Noise_Box = 18
        Phreakbox_Delays.Clear_Box = 15
        Phreakbox_Delays.Static_Box = 12
    End Sub
    ''' <summary>
    ''' Fills all five bank server slots with dotted address strings, in the same index order as the
    ''' array declaration allows.
    ''' </summary>
    Private Sub Setup_Bank_Servers()
        BankServer_IPS(0) = "147.12.181.161"
        BankServer_IPS(1) = "147.12.223.154"
        BankServer_IPS(2) = "147.13.158.221"
        BankServer_IPS(3) = "147.13.35.58"
        BankServer_IPS(4) = "147.14.170.4"
    End Sub
#End Region

End Class
