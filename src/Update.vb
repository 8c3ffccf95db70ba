''' <summary>
''' Brings the database schema up to the level this build expects, using the version number kept in
''' the einstellungen table as the only state shared between runs. update_prüfen compares that
''' stored number with a fixed target and calls update_tables only when the stored number is lower.
''' update_tables then runs a chain of numbered steps, each a short list of SQL statements sent
''' through h_db_execute_sql, and rewrites the version after each step so the next start resumes
''' where the last one stopped. Any failed statement, and any stored version the chain does not
''' cover, ends with a message box and a request to close the application.
''' </summary>
Module Update
    ''' <summary>
    ''' Runs the version check once against the settings table. Equal versions change nothing. A
    ''' newer database stops the program, and an older one is upgraded in place by update_tables.
    ''' </summary>
    Sub update_prüfen()

        ' db_version and ist_version are compared three ways below: greater stops the program,
        ' smaller runs the upgrade, and equal matches neither branch, so the sub simply returns
        ' and startup goes on.
        Dim db_version As Integer
        ' ist_version is one above the highest Case in update_tables, which is 44, because that
        ' last step writes 45 into einstellungen.
        Dim ist_version As Integer

        ' The stored value comes from the version column of einstellungen and is kept in an
        ' Integer, so all comparisons below are on whole numbers.
        db_version = h_get_db_wert_double("select version from einstellungen")
        ' This must equal the version written by the last step in update_tables. If a step is
        ' added without raising this number, the step never runs. If the number is raised without
        ' a matching step, every start ends in Case Else.
        ist_version = 45

        ' A database written by a newer build is left untouched; there are no steps that lower the
        ' version.
        If db_version > ist_version Then  ' ältere Version
            ' MsgBox is modal, so the exit request is made only after the user closes this
            ' message. Example: a stored 46 against 45 lands here, and no upgrade statement is
            ' sent to the database.
            MsgBox("Es wurde eine alte Programmversion aufgerufen!", MsgBoxStyle.Critical, "")
            ' Application.Exit tells the message loops to end and closes the forms, but it returns
            ' to this code. DoEvents lets those pending messages be handled. The sub then returns
            ' normally, so the caller keeps running after this point.
            Application.Exit()
            Application.DoEvents()
        ElseIf db_version < ist_version Then  ' jüngere Version
            ' Only values below ist_version get here. A stored value of 0 or less has no Case and
            ' ends in Case Else.
            update_tables(db_version)
        End If

    End Sub


    ''' <summary>
    ''' Upgrades the schema from xversion to 45. Each Case is one step from version N to N+1: it
    ''' runs its statements, writes N+1 into einstellungen.Version, and jumps into the next Case.
    ''' Later steps rely on earlier ones. For example, step 22 alters computer_pnp, which step 10
    ''' creates, and step 25 alters computer_outlook from step 24. For that reason, existing steps
    ''' must keep their order and content. The function sets no return value; its results are the
    ''' stored version and, on failure, the message box and shutdown.
    ''' </summary>
    Function update_tables(xversion As Integer)
        ' ergebnis receives the error text of each statement, and any non-empty text counts as
        ' failure. Nothing in this function clears it between statements; each check sees whatever
        ' the last call left in it.
        Dim ergebnis As String = ""
        ' sql is reassigned before each call and reused in the failure message, so the message
        ' always names the exact statement that failed rather than only the step it belongs to.
        Dim sql As String
        ' Select Case only picks the step where the upgrade starts. Select Case never falls
        ' through by itself. The GoTo at the end of each Case jumps to the next step's label, so a
        ' database at version 5 runs steps 5, 6, 7 and so on up to 44, in that order.
        Select Case xversion
            ' Case 1 is the lowest start the chain accepts. A database at 1 passes through all 44
            ' steps, writes the version 44 times on the way and ends at 45.
            Case 1
                ' IP_Adress gets VARCHAR(100), and no later step changes its width, unlike the
                ' many text columns that other steps set to 250.
                sql = "ALTER TABLE computer_drucker ADD COLUMN IP_Adress VARCHAR(100)"
                ' Every statement in this function goes through this same call, with ergebnis as
                ' the first argument and False as the third; only the text in sql differs from
                ' step to step.
                h_db_execute_sql(ergebnis, sql, False)
                ' This block is the failure path, repeated after every statement. It shows the
                ' statement text with the error text, asks the program to exit, and leaves the
                ' function. Application.Exit returns to this code instead of ending it. Without
                ' Exit Function, the remaining statements and steps would still run after the
                ' failure.
                If ergebnis <> "" Then
                    ' Title and message layout are identical in every copy of this block, so the
                    ' statement text inside the parentheses is the only way to tell which step
                    ' stopped the upgrade.
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    ' Leaving here keeps the stored version at 1. When called from update_prüfen,
                    ' that sub then returns as well, since the call to update_tables is the last
                    ' thing it does.
                    Exit Function
                End If

                ' The version is raised only after every statement of the step has succeeded. If
                ' one fails, the stored version stays at this step's number. The next start then
                ' runs this step again from its first statement, including the statements that
                ' already went through.
                sql = "UPDATE einstellungen SET einstellungen.Version = 2"
                ' This UPDATE has no WHERE clause, so every settings row receives the new number.
                ' If only this write fails, IP_Adress already exists but the database still reads
                ' 1, and the next start begins again at Case 1.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This GoTo continues with the next step instead of leaving the Select. Every step
                ' except the last ends this way.
                GoTo version_2

            ' A database stored at 2 enters at this Case; one that started at 1 reaches the label
            ' below through GoTo, so the Case test is not involved for it.
            Case 2
version_2:
                ' ALTER COLUMN replaces the column's type and requires Groupname to exist in
                ' domain_groups. If it does not, the upgrade stops at version 2.
                sql = "ALTER TABLE domain_groups ALTER COLUMN Groupname VARCHAR(250)"
                ' Step 2 touches only domain_groups and sends two statements in all: this ALTER
                ' and the version write.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Once this write succeeds, a restart reads 3 and no longer sends the Groupname
                ' change.
                sql = "UPDATE einstellungen SET einstellungen.Version = 3"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Without this jump, a start at 1 or 2 would leave the Select after Groupname,
                ' stop at version 3 and finish the remaining steps only on the next start.
                GoTo version_3

            ' All four statements of step 3 target the computer table, so no other table is
            ' affected if the step stops partway.
            Case 3
version_3:
                ' Step 3 widens Antivirus and Modell to VARCHAR(250) and adds systemboard and
                ' bios. All four statements must succeed before version 4 is written.
                sql = "ALTER TABLE computer ALTER COLUMN  Antivirus  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' The double spaces around the column name sit inside the SQL text, where extra
                ' whitespace between tokens does not change the statement.
                sql = "ALTER TABLE computer ALTER COLUMN  Modell  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' systemboard and bios are added without a DEFAULT clause, so every existing
                ' computer row holds NULL in them after this step; nothing in the upgrade fills
                ' them.
                sql = "ALTER TABLE computer ADD COLUMN systemboard VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ADD COLUMN bios VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Example: a start at 3 with all four statements passing writes 4 here and jumps
                ' straight on, so Hersteller from step 4 is added in the same run.
                sql = "UPDATE einstellungen SET einstellungen.Version = 4"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_4


            Case 4
version_4:

                ' Hersteller gets the same VARCHAR(250) width as systemboard and bios from step 3.
                sql = "ALTER TABLE computer ADD COLUMN Hersteller VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Step 4 has one schema statement. A failure happens either before Hersteller
                ' exists or in this UPDATE after it exists; in both cases the database still reads
                ' 4.
                sql = "UPDATE einstellungen SET einstellungen.Version = 5"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_5


            Case 5
version_5:

                ' name is the only column of computer_patches that this step changes; step 22
                ' later adds a Detection column to the same table.
                sql = "ALTER TABLE computer_patches ALTER COLUMN  name  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Example: a start at 5 writes 6 here and then, through the GoTo, continues with
                ' the six ALTER COLUMN statements of step 6 in the same run.
                sql = "UPDATE einstellungen SET einstellungen.Version = 6"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_6


            Case 6
version_6:

                ' Step 6 sets six text columns of computer to VARCHAR(250). Modell and Antivirus
                ' get the same type here as in step 3, so databases that start below 3 and
                ' databases that start at 3 to 6 end with the same column types.
                sql = "ALTER TABLE computer ALTER COLUMN  Betriebsystem  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ALTER COLUMN  Modell  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Prozessor, Grafikkarte, Monitor and Betriebsystem are altered in this step and
                ' nowhere else in the chain.
                sql = "ALTER TABLE computer ALTER COLUMN  Prozessor  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ALTER COLUMN  Antivirus  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ALTER COLUMN  Grafikkarte  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Monitor is the sixth and last column of step 6. A failure on any of the six
                ' leaves the earlier ones already changed while the version stays at 6.
                sql = "ALTER TABLE computer ALTER COLUMN  Monitor  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Writing 7 ends the run of column changes on computer; step 7 turns to the
                ' settings table.
                sql = "UPDATE einstellungen SET einstellungen.Version = 7"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_7


            ' Step 7 is the first step that changes einstellungen beyond its version column.
            Case 7
version_7:

                ' Mail_user and Mail_pwd each hold at most 50 characters.
                sql = "ALTER TABLE einstellungen ADD COLUMN Mail_user VARCHAR(50)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Both mail columns are added without values, so every settings row has NULL in
                ' Mail_user and Mail_pwd until other code writes them.
                sql = "ALTER TABLE einstellungen ADD COLUMN Mail_pwd VARCHAR(50)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "UPDATE einstellungen SET einstellungen.Version = 8"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_8

            ' Step 8 changes computer_autostart, which gets its Detection column later in step 21.
            Case 8
version_8:

                ' Befehl and Aufruf are set to VARCHAR(255), five characters wider than the 250
                ' used for most other text columns in this chain.
                sql = "ALTER TABLE computer_autostart ALTER COLUMN  Befehl  VARCHAR(255)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Aufruf gets the same 255 limit as Befehl, so both autostart text columns end
                ' with one width.
                sql = "ALTER TABLE computer_autostart ALTER COLUMN  Aufruf  VARCHAR(255)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "UPDATE einstellungen SET einstellungen.Version = 9"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_9

            ' Step 9 is the only step in the chain that touches computer_netz.
            Case 9
version_9:
                ' Speed and Duplex are text columns, so whatever is stored there is kept as a
                ' string of at most 50 characters, not as a number.
                sql = "ALTER TABLE computer_netz ADD COLUMN Speed VARCHAR(50)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer_netz ADD COLUMN Duplex VARCHAR(50)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Writing 10 marks both network columns as present; the next step creates a new
                ' table instead of altering one.
                sql = "UPDATE einstellungen SET einstellungen.Version = 10"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_10

            Case 10
version_10:
                ' computer_pnp is created here without a Detection column; step 22 adds that
                ' column later.
                sql = "CREATE TABLE computer_pnp (computer nvarchar(50), name nvarchar(250), description nvarchar(250), manufacturer nvarchar(250), service nvarchar(250)) "
                ' computer_pnp has five text columns and no key. Its first column, computer, uses
                ' the same nvarchar(50) as the computer column of the tables created in steps 24,
                ' 34 and 39.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Writing 11 is what lets step 22 later assume that computer_pnp exists.
                sql = "UPDATE einstellungen SET einstellungen.Version = 11"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_11

            Case 11
version_11:
                ' computer.Description is NVARCHAR(100), half the 200 given to AD_Description in
                ' step 12 and to domain_computer.Description in step 14.
                sql = "ALTER TABLE computer ADD COLUMN Description NVARCHAR(100)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "UPDATE einstellungen SET einstellungen.Version = 12"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_12

            Case 12
version_12:

                ' Step 12 adds four columns to computer; AD_Accountdisabled is a bit column, the
                ' other three are text.
                sql = "ALTER TABLE computer ADD COLUMN AD_Description NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' AD_OU gets 250 characters, wider than the 200 of AD_Description just before it;
                ' domain_computer.OU in step 14 gets the same 250.
                sql = "ALTER TABLE computer ADD COLUMN AD_OU NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ADD COLUMN Display_Resolution NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' AD_Accountdisabled has the bit type that domain_computer.Accountdisabled also
                ' receives in step 14.
                sql = "ALTER TABLE computer ADD COLUMN AD_Accountdisabled bit"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Example: a failure on AD_Accountdisabled leaves AD_Description, AD_OU and
                ' Display_Resolution in place and the version at 12; the next start begins again
                ' with AD_Description.
                sql = "UPDATE einstellungen SET einstellungen.Version = 13"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_13

            Case 13
version_13:
                ' AD_created and AD_changed are stored as DateTime.
                sql = "ALTER TABLE computer ADD COLUMN AD_created DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' AD_changed pairs with AD_created; domain_user and domain_computer get created
                ' and changed DateTime columns of their own in step 14.
                sql = "ALTER TABLE computer ADD COLUMN AD_changed DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "UPDATE einstellungen SET einstellungen.Version = 14"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_14

            'Domäne
            Case 14
' Step 14 holds nineteen ALTER statements spread over domain_user, domain_computer and computer.
' If one of them fails, the columns added before it stay in place while the version stays at 14.
' The next start then repeats the whole step from the first domain_user column.
version_14:
                ' created, changed and Lastlogon are the three DateTime columns this step gives
                ' domain_user.
                sql = "ALTER TABLE domain_user ADD COLUMN created DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_user ADD COLUMN changed DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_user ADD COLUMN Lastlogon DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Location and OU on domain_user are both 200 characters, while domain_computer.OU
                ' further down gets 250.
                sql = "ALTER TABLE domain_user ADD COLUMN Location NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_user ADD COLUMN OU NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' domain_user.ADsPath is NVARCHAR(200), narrower than the 250 given to
                ' domain_computer.ADsPath and computer.AD_ADsPath later in this step.
                sql = "ALTER TABLE domain_user ADD COLUMN ADsPath NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If


                ' Each statement from here on adds a new column to domain_computer or computer,
                ' and none of them refers to a column added earlier in this step, so the order
                ' only decides which columns already exist when a failure stops the step.
                sql = "ALTER TABLE domain_computer ADD COLUMN created DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_computer ADD COLUMN changed DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_computer ADD COLUMN Accountdisabled bit"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' domain_computer.Description gets 200 characters, the same as
                ' computer.AD_Description from step 12.
                sql = "ALTER TABLE domain_computer ADD COLUMN Description NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_computer ADD COLUMN OU NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_computer ADD COLUMN Location NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' AD_Location on computer gets the same NVARCHAR(200) as the Location column just
                ' added to domain_computer.
                sql = "ALTER TABLE computer ADD COLUMN AD_Location NVARCHAR(200)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If


                ' PasswordLastchanged goes to domain_computer here; domain_user gets a column of
                ' the same name and type only in step 36.
                sql = "ALTER TABLE domain_computer ADD COLUMN PasswordLastchanged DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' AD_PasswordLastchanged on computer has the same DateTime type as
                ' domain_computer.PasswordLastchanged above.
                sql = "ALTER TABLE computer ADD COLUMN AD_PasswordLastchanged DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ADD COLUMN AD_ADsPath NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' domain_computer.ADsPath and computer.AD_ADsPath both end at 250 characters.
                sql = "ALTER TABLE domain_computer ADD COLUMN ADsPath NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ADD COLUMN AD_distinguishedname NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' distinguishedname on domain_computer matches computer.AD_distinguishedname at
                ' 250 characters; domain_user gets its own column of that name in step 16.
                sql = "ALTER TABLE domain_computer ADD COLUMN distinguishedname NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Example: a start at 14 sends nineteen ALTER statements and then this UPDATE,
                ' twenty calls in all, before jumping to step 15.
                sql = "UPDATE einstellungen SET einstellungen.Version = 15"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_15

            Case 15
version_15:
                ' PasswordAge and BadPasswordAttempts are created as Float columns, not as
                ' integers.
                sql = "ALTER TABLE domain_user ADD COLUMN PasswordExpirationDate DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_user ADD COLUMN PasswordAge Float"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE domain_user ADD COLUMN BadPasswordAttempts Float"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Example: a start at 15 adds the three domain_user columns, writes 16 and goes on
                ' with distinguishedname in step 16.
                sql = "UPDATE einstellungen SET einstellungen.Version = 16"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_16

            ' Steps 15, 16 and 17 each change domain_user and no other table.
            Case 16
version_16:
                ' domain_user.distinguishedname gets the same 250 characters as the
                ' domain_computer and computer columns of that name from step 14.
                sql = "ALTER TABLE domain_user ADD COLUMN distinguishedname NVARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 17"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_17

            Case 17
version_17:
                ' IsAccountLocked is a bit column on domain_user. Step 37 drops the accountlockout
                ' column from the same table.
                sql = "ALTER TABLE domain_user ADD COLUMN IsAccountLocked bit"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' From version 18 until step 37 has run, domain_user can hold both IsAccountLocked
                ' and accountlockout.
                sql = "UPDATE einstellungen SET einstellungen.Version = 18"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_18

            Case 18
version_18:
                ' pwd is added with no value, so existing computer rows hold NULL there; its
                ' 250-character limit is separate from verbinden_als_pwd, which step 44 changes to
                ' MEMO.
                sql = "ALTER TABLE computer ADD COLUMN pwd nvarchar(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 19"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_19
            ' Step 19 returns to computer_drucker, first changed in step 1.
            Case 19
version_19:
                ' DriverName is the second column added to computer_drucker, after IP_Adress from
                ' step 1; step 22 adds a third, Detection.
                sql = "ALTER TABLE computer_drucker ADD COLUMN DriverName VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 20"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_20

            Case 20
version_20:
                ' OSArchitecture is the only column on computer in this chain limited to 50
                ' characters.
                sql = "ALTER TABLE computer ADD COLUMN OSArchitecture VARCHAR(50)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 21"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_21

            Case 21
version_21:
                ' Detection is a DateTime column, the same type every later Detection column in
                ' this chain uses.
                sql = "ALTER TABLE computer_autostart ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 22"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_22
            Case 22
version_22:
                ' Step 22 adds the same Detection DateTime column to seven tables.
                ' computer_autostart already got it in step 21.
                sql = "ALTER TABLE computer_sw ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE computer_services ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This is the second change to computer_patches, after its name column was widened
                ' in step 5.
                sql = "ALTER TABLE computer_patches ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This needs computer_pnp, which exists only after step 10.
                sql = "ALTER TABLE computer_pnp ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' After this statement computer_drucker has the three columns added by steps 1, 19
                ' and 22: IP_Adress, DriverName and Detection.
                sql = "ALTER TABLE computer_drucker ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' computer_admins gets Detection here; its name column is widened to 250 in step
                ' 31.
                sql = "ALTER TABLE computer_admins ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' computer_laufwerke is changed in this step and nowhere else in the chain.
                sql = "ALTER TABLE computer_laufwerke ADD COLUMN Detection DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Example: a failure at computer_laufwerke leaves Detection on the six tables
                ' before it and the version at 22; the next start repeats the step from
                ' computer_sw.
                sql = "UPDATE einstellungen SET einstellungen.Version = 23"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_23

            ' Steps 7, 23, 27, 32 and 42 add columns to einstellungen; only steps 23, 27 and 32
            ' also assign a value to a new column.
            Case 23
version_23:
                ' SMTP_Server_Port is an INT column; it gets no initial value in this step.
                sql = "ALTER TABLE einstellungen ADD COLUMN SMTP_Server_Port INT"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' SMTP_SSL is a bit column, and the UPDATE below depends on it already existing,
                ' so the two statements must stay in this order.
                sql = "ALTER TABLE einstellungen ADD COLUMN SMTP_SSL bit"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This runs right after SMTP_SSL is added, so existing settings rows get an
                ' explicit false. The UPDATE has no WHERE clause, so every row of einstellungen
                ' gets this value.
                sql = "UPDATE einstellungen SET einstellungen.SMTP_SSL = false"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "UPDATE einstellungen SET einstellungen.Version = 24"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_24

            Case 24
version_24:
                ' computer_outlook is created here. Steps 25 and 26 add MAPI_Provider, Typ,
                ' Identity_Eid and Display_Name to it, so they depend on this step.
                sql = "CREATE TABLE computer_outlook (computer nvarchar(50), Account_Name nvarchar(250), eMail nvarchar(250), Delivery_Store nvarchar(250), POP3_Server nvarchar(250), POP3_User nvarchar(250), POP3_Port INT,  POP3_SSL INT, SMTP_Server nvarchar(250), SMTP_User nvarchar(250), SMTP_Port INT,  SMTP_SSL INT, SMTP_Use_Auth INT, SMTP_Use_SSL INT, SMTP_SecureConnection INT) "
                ' computer_outlook starts with fifteen columns. Its SSL and authentication fields
                ' are INT here, while einstellungen.SMTP_SSL from step 23 is a bit.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' computer_outlook has no Detection column, and no step in this chain adds one,
                ' unlike computer_profiles and computer_RD_Users, which have it from creation.
                sql = "UPDATE einstellungen SET einstellungen.Version = 25"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_25

            Case 25
version_25:
                ' This needs computer_outlook from step 24.
                sql = "ALTER TABLE computer_outlook ADD COLUMN MAPI_Provider INT"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Typ is text of up to 250 characters, while MAPI_Provider just above is INT.
                sql = "ALTER TABLE computer_outlook ADD COLUMN Typ nvarchar(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 26"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_26

            Case 26
version_26:
                ' Identity_Eid and Display_Name bring computer_outlook to nineteen columns:
                ' fifteen from step 24, two from step 25 and these two.
                sql = "ALTER TABLE computer_outlook ADD COLUMN Identity_Eid nvarchar(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "ALTER TABLE computer_outlook ADD COLUMN Display_Name nvarchar(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 27"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_27

            Case 27
version_27:
                ' AD_computer_Deleted is a single bit on the settings table, unlike the AD_
                ' columns that steps 12 to 14 add to each computer row.
                sql = "ALTER TABLE einstellungen ADD COLUMN AD_computer_Deleted bit"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' There is no WHERE clause, so every row of einstellungen gets true in the new
                ' column.
                sql = "UPDATE einstellungen SET AD_computer_Deleted = true"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' If the fill above fails, the new column stays NULL in every settings row and the
                ' version stays at 27.
                sql = "UPDATE einstellungen SET einstellungen.Version = 28"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_28

            Case 28
version_28:
                ' Seriennummer joins the computer text columns that steps 3 and 6 already set to
                ' VARCHAR(250).
                sql = "ALTER TABLE computer ALTER COLUMN  Seriennummer  VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 29"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_29
            Case 29
version_29:
                ' StartMode is added to computer_services, which step 22 already gave a Detection
                ' column.
                sql = "ALTER TABLE computer_services ADD COLUMN StartMode nvarchar(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 30"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_30
            Case 30
version_30:
                ' UAC is stored as NVARCHAR(100) text, the same width as computer.Description from
                ' step 11.
                sql = "ALTER TABLE computer ADD COLUMN UAC nvarchar(100)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 31"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_31


            Case 31
version_31:
                ' computer_admins.name gets VARCHAR(250), the same width given to
                ' computer_patches.name in step 5.
                sql = "ALTER TABLE computer_admins ALTER COLUMN name VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 32"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_32

            Case 32
version_32:
                ' mail_list_computer_count is INT, so the 10 written below is stored as a whole
                ' number.
                sql = "ALTER TABLE einstellungen ADD COLUMN mail_list_computer_count INT"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Existing settings start with mail_list_computer_count set to 10. The UPDATE
                ' covers every row of einstellungen.
                sql = "UPDATE einstellungen SET mail_list_computer_count = 10"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Example: a start at 32 adds the column, sets 10 in every settings row, writes 33
                ' and then adds DotNetFramework in step 33.
                sql = "UPDATE einstellungen SET einstellungen.Version = 33"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_33


            Case 33
version_33:
                ' DotNetFramework is stored as free text up to 250 characters.
                sql = "ALTER TABLE computer ADD COLUMN DotNetFramework VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 34"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_34

            ' Step 34 is one of seven steps that create a table; the others are 10, 24, 38, 39, 41
            ' and 43.
            Case 34
version_34:
                ' Unlike the tables changed in step 22, computer_profiles gets its Detection
                ' column at creation. LastUseTime and Loaded are stored as text, not as DateTime
                ' or bit.
                sql = "CREATE TABLE computer_profiles (computer nvarchar(50), SID nvarchar(250), LocalPath nvarchar(250), Status nvarchar(250), Loaded nvarchar(50), LastUseTime nvarchar(50), RoamingPath nvarchar(250), Detection DateTime)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' computer_profiles receives all eight of its columns in one CREATE TABLE, and no
                ' later step alters it.
                sql = "UPDATE einstellungen SET einstellungen.Version = 35"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_35
            Case 35
version_35:
                ' The three Speculative_execution columns are DateTime values, not flags.
                sql = "ALTER TABLE computer ADD COLUMN Speculative_execution_AV DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' A failure here leaves Speculative_execution_AV already added while the version
                ' stays at 35.
                sql = "ALTER TABLE computer ADD COLUMN Speculative_execution_Server DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "ALTER TABLE computer ADD COLUMN Speculative_execution_HyperV DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Writing 36 after the third column means a start at 35 sends four statements in
                ' this step.
                sql = "UPDATE einstellungen SET einstellungen.Version = 36"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_36
            Case 36
version_36:
                ' domain_user.PasswordLastchanged has the DateTime type of
                ' domain_computer.PasswordLastchanged from step 14.
                sql = "ALTER TABLE domain_user ADD COLUMN PasswordLastchanged DateTime"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' EmailAddress is the only VARCHAR column this chain adds to domain_user; its
                ' other text columns are NVARCHAR.
                sql = "ALTER TABLE domain_user ADD COLUMN EmailAddress VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                sql = "UPDATE einstellungen SET einstellungen.Version = 37"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_37
            ' Step 37 is the only step in the chain that removes a column.
            Case 37
version_37:
                ' DROP COLUMN removes accountlockout together with its data, and no step restores
                ' it. The column must exist; otherwise the statement fails and the database stays
                ' at version 37.
                sql = "ALTER TABLE domain_user DROP COLUMN accountlockout"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Once 38 is written, a later start never sends this DROP again.
                sql = "UPDATE einstellungen SET einstellungen.Version = 38"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_38
            ' Steps 38 and 43 are the only steps that insert rows, and each fills a table created
            ' earlier in the same step.
            Case 38
version_38:
                ' sw_install is created and then filled with preset rows. Each row pairs a Bez
                ' text with a Command line. The table has no key, so nothing stops the same row
                ' from being inserted twice.
                sql = "CREATE TABLE sw_install (Bez nvarchar(100), Command nvarchar(250))"
                ' sw_install has neither a computer column nor a Detection column, unlike the
                ' tables created in steps 10, 24, 34 and 39.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' The backslashes are plain characters, both in the VB string and in the SQL
                ' literal.
                sql = "insert into sw_install (bez,command) values ('.exe','c:\install\xx.exe /s')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Each insert is its own statement with its own check, so a failure midway leaves
                ' the rows sent before it in sw_install.
                sql = "insert into sw_install (bez,command) values ('Batchdatei','c:\install\install.bat')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' MSI Install and MSI Patch Install differ only in the msiexec switch and the
                ' file; the double space after msiexec.exe is kept as part of the stored command
                ' text.
                sql = "insert into sw_install (bez,command) values ('MSI Install','c:\windows\system32\msiexec.exe  /i c:\install\xx.msi /qn')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into sw_install (bez,command) values ('MSI Patch Install','c:\windows\system32\msiexec.exe  /p c:\install\xx.msp /qn')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Six rows in total go into sw_install in this step. The table has only Bez and
                ' Command, so no column records the order in which the rows were inserted.
                sql = "insert into sw_install (bez,command) values ('MSI Deinstall','c:\windows\system32\msiexec.exe /x{GUID} /qn')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into sw_install (bez,command) values ('gpupdate /force','c:\windows\system32\gpupdate.exe /force')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' This line is reached only after CREATE TABLE and all the inserts above have
                ' succeeded. After a failure, the next start begins this step again at CREATE
                ' TABLE sw_install.
                sql = "UPDATE einstellungen SET einstellungen.Version = 39"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_39

            Case 39
version_39:
                ' computer_RD_Users also gets Detection at creation, so step 22 does not cover it.
                sql = "CREATE TABLE computer_RD_Users (computer nvarchar(50), name nvarchar(250),  class nvarchar(50), Detection DateTime) "
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' computer_RD_Users has four columns; class is limited to 50 characters, while
                ' name takes 250.
                sql = "UPDATE einstellungen SET einstellungen.Version = 40"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_40
            ' Step 40 is the only step that deletes rows, and it changes data only, not the
            ' schema.
            Case 40
version_40:
                ' Deletes only rows whose username is exactly one space. Rows with an empty or
                ' NULL username are kept.
                sql = "DELETE * from computer_Username where username=' '"
                ' computer_Username appears only in this DELETE, and no step in the chain creates
                ' it, so it must already exist for step 40 to pass.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

                ' Writing 41 after the DELETE means rows with a single-space username that appear
                ' later are not removed by the upgrade.
                sql = "UPDATE einstellungen SET einstellungen.Version = 41"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_41
            Case 41
version_41:
                ' ID INT IDENTITY numbers rows automatically, so rows can be stored without giving
                ' an ID.
                sql = "CREATE TABLE Model_replace (ID INT IDENTITY, Model nvarchar(250), Replace nvarchar(250)) "
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Model_replace is the only table in this chain created with an ID column; Model
                ' and Replace are both 250-character text.
                sql = "UPDATE einstellungen SET einstellungen.Version = 42"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_42
            Case 42
version_42:
                ' Unlike SMTP_SSL, AD_computer_Deleted and mail_list_computer_count, this new
                ' settings column gets no initial value in the upgrade.
                sql = "ALTER TABLE einstellungen ADD COLUMN WindowsDomain_Netbios VARCHAR(250)"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "UPDATE einstellungen SET einstellungen.Version = 43"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_43
            Case 43
version_43:
                ' psexec has the same two columns as sw_install and is filled below with preset
                ' entries. Like sw_install, it has no key.
                sql = "CREATE TABLE psexec (Bez nvarchar(100), Command nvarchar(250))"
                ' If the CREATE succeeds and an insert fails, psexec exists with only the rows
                ' sent before the failure, and the version stays at 43.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This entry uses the same text for Bez and Command.
                sql = "insert into psexec (bez,command) values ('cmd (System)','cmd (System)')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Each psexec row is a separate insert with its own check, ten in all before the
                ' version write.
                sql = "insert into psexec (bez,command) values ('ping','ping 127.0.0.1 -t')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into psexec (bez,command) values ('nslookup','nslookup')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into psexec (bez,command) values ('telnet','telnet')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Bez and Command can differ in letter case, as nbtstat and Nbtstat -n do here;
                ' the stored text keeps the case exactly as written.
                sql = "insert into psexec (bez,command) values ('nbtstat','Nbtstat -n')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into psexec (bez,command) values ('ipconfig /flushdns','ipconfig /flushdns')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into psexec (bez,command) values ('dir','dir c:\')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into psexec (bez,command) values ('w32tm status','c:\windows\system32\w32tm /query /status')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                sql = "insert into psexec (bez,command) values ('w32tm sync Domain','c:\windows\system32\w32tm.exe /config /syncfromflags:domhier /update')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This is the longest Command of both preset tables, at about 115 characters, so
                ' it still fits the 250 characters of the column.
                sql = "insert into psexec (bez,command) values ('w32tm sync peerlist','c:\windows\system32\w32tm /config /manualpeerlist: at.pool.ntp.org,0x8  /syncfromflags:manual /reliable:yes /update')"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' Example: a start at 43 sends the CREATE, ten inserts and this UPDATE, twelve
                ' calls in all, before jumping to step 44.
                sql = "UPDATE einstellungen SET einstellungen.Version = 44"
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                GoTo version_44
            ' Case 44 is the last entry point; a stored 44 runs only this step.
            Case 44
version_44:
                ' The password of "Verbinden als" is stored encrypted, which takes more than 100
                ' characters.
                sql = "ALTER TABLE computer ALTER COLUMN verbinden_als_pwd MEMO"
                ' MEMO has no fixed width like the VARCHAR(n) columns, and verbinden_als_pwd is
                ' the only column in the chain changed to it.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If
                ' This is the last step, and it writes the value that must equal ist_version. A
                ' new step goes after this block as Case 45 with the label version_45. It also
                ' needs GoTo version_45 after this check, and ist_version must be raised to 46.
                ' Without that GoTo, control leaves the Select here and the function ends.
                sql = "UPDATE einstellungen SET einstellungen.Version = 45"
                ' Example: a start at 44 sends two statements and ends at 45, the value
                ' update_prüfen compares against on the next start.
                h_db_execute_sql(ergebnis, sql, False)
                If ergebnis <> "" Then
                    MsgBox("Fehler beim Update (" & sql & "): " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                    Application.Exit()
                    Application.DoEvents()
                    Exit Function
                End If

            ' This is reached for any start version outside 1 to 44. Called from update_prüfen,
            ' that means a stored value below 1. Nothing in the database is changed on this path.
            Case Else

                ' ergebnis is only reused here to build the message text; no statement was run.
                ergebnis = "Ungültige Version " & xversion
                ' Example: a stored 0 passed in from update_prüfen ends here with the message text
                ' Ungültige Version 0, and the function returns without writing anything.
                MsgBox("Fehler beim Update: " & ergebnis, MsgBoxStyle.Critical, "Fehler bei Update")
                Application.Exit()
                Application.DoEvents()
                Exit Function
        End Select

    End Function

End Module
