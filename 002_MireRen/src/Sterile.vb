''' <summary>
''' Reads extraction records joined with reports, lavoro, cantieri and levels over an inclusive date
''' range, and turns each group's summed sterile value into tonnes by multiplying it by the group's
''' bucket tonnage (tonnellateBenna). TotaleSterilePerCdc returns one row per cdc, subledger, lavoro
''' and cantiere group for ramp work. TotaleSterile folds all rows into a single totaliSterile of
''' per-zone and per-category sums. LeggiDatiSterile builds, for zona 0, 1, 3 and 4, a table of
''' levels, each holding a table of cantieri with monthly figures. Each query opens the shared
''' connection through Utility, reads it with a data reader, and closes the connection on success
''' and before rethrowing a wrapped exception.
''' </summary>
Public Class Sterile

    ''' <summary>
    ''' Returns one sterileCdc per group of bucket tonnage, cdc, subledger, lavoro description and
    ''' cantiere name. Only reports dated from dataInizio to dataFine inclusive and lavoro rows
    ''' flagged rampe = 1 are counted. When no row matches, the list is empty. Any failure closes
    ''' the connection and rethrows with the message prefixed.
    ''' </summary>
    Public Function TotaleSterilePerCdc(dataInizio As Date, dataFine As Date) As List(Of sterileCdc)

        Dim valori As New List(Of sterileCdc)
        Dim strSql As String
        Dim rec As SqlClient.SqlDataReader

        Dim sterile As sterileCdc

        ' sterile is a structure reused as a scratch record for every row. Assigning Nothing sets
        ' every field to its default, so gasolio, which is never assigned in this method, stays 0
        ' in every returned item.
        sterile = Nothing


        ' Grouping by e.tonnellateBenna keeps loads of different bucket sizes apart. Each group's
        ' sum(e.sterile) therefore belongs to one tonnage, which the loop multiplies in.
        strSql = "select e.tonnellateBenna as tonnellate, sum(e.sterile) as sterile, cdc.descrizione as desc_cdc, cdc.cdc, "
        strSql = strSql & "s.descrizione as desc_subledger, s.subledger, l.descrizione as lavoro, c.nome as cantiere "
        strSql = strSql & "from estrazione as e "
        strSql = strSql & "left join macchine as m on e.pala = m.id "
        strSql = strSql & "left join rapportino as r on e.rapportino = r.id "
        strSql = strSql & "left join cantiere as c on r.cantiere = c.id "
        strSql = strSql & "left join lavoro as l on r.lavoro = l.id "
        strSql = strSql & "left join cdc on l.cdc = cdc.id "
        ' The subledger is joined through the cantiere, while the cdc is joined through the
        ' lavoro. One group can therefore pair a cdc and a subledger reached by different paths.
        strSql = strSql & "left join subledger as s on c.subledger = s.id "
        ' Both bounds are inclusive. Each is inlined as a quoted literal built by
        ' Utility.RestituisciData with its second argument True.
        strSql = strSql & "where r.data >= '" & Utility.RestituisciData(dataInizio, True) & "' "
        strSql = strSql & "and r.data <= '" & Utility.RestituisciData(dataFine, True) & "' "
        ' This condition is on a column of the left-joined lavoro, so rows with no matching lavoro
        ' are dropped as well: a null rampe never equals 1.
        strSql = strSql & "and l.rampe = 1 "
        strSql = strSql & "group by e.tonnellateBenna, cdc.descrizione, cdc.cdc, s.descrizione, s.subledger, l.descrizione, c.nome"

        Try
            Utility.ApriConnessione()
            rec = Utility.LeggiDati(strSql)
            While rec.Read

                ' A null cdc means the lavoro has no cdc link. Such groups get an empty code and
                ' the label n.s. so they still appear in the list instead of being skipped.
                If IsDBNull(rec("cdc")) Then
                    sterile.cdc = ""
                    sterile.desc_cdc = "n.s."
                Else
                    sterile.cdc = rec("cdc")
                    sterile.desc_cdc = rec("desc_cdc")
                End If

                ' The same fallback applies when the cantiere has no subledger: empty code plus
                ' the n.s. label, so the row is kept.
                If IsDBNull(rec("subledger")) Then
                    sterile.subledger = ""
                    sterile.desc_subledger = "n.s."
                Else
                    sterile.subledger = rec("subledger")
                    sterile.desc_subledger = rec("desc_subledger")
                End If

                ' Converts the summed sterile into tonnes. For example, a sum of 5 in a group with
                ' bucket tonnage 12 gives 60.
                sterile.sterile = rec("sterile") * rec("tonnellate")
                sterile.lavoro = rec("lavoro")
                sterile.cantiere = rec("cantiere")

                ' sterileCdc is a structure, so Add stores a copy. Overwriting the same variable
                ' on the next row does not change items already in the list.
                valori.Add(sterile)
            End While
            ' The reader is closed before the connection, and the list is returned only after both
            ' are closed.
            rec.Close()
            Utility.ChiudiConnessione()
            Return valori
        Catch ex As Exception
            ' The new exception carries only the original message text, not the original exception
            ' object.
            Utility.ChiudiConnessione()
            Throw New Exception("Errore lettura dati sterile per cdc. " & ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' Result of TotaleSterile. Nord fields collect zona 0, Sud zona 1, EstSud zona 3 and EstNord
    ''' zona 4. SottoTalco and SottoCemento split a value by whether the report's sotto_talco flag
    ''' is set.
    ''' </summary>
    Public Structure totaliSterile

        ''' <summary>
        ''' Tonnes of rows classed as coltivazione only, split by zone and by the report's
        ''' sotto_talco flag: set goes to SottoTalco, clear goes to SottoCemento.
        ''' </summary>
        Public coltivazioneNordSottoTalco As Double
        Public coltivazioneNordSottoCemento As Double


        Public coltivazioneSudSottoTalco As Double
        Public coltivazioneSudSottoCemento As Double

        Public coltivazioneEstSudSottoTalco As Double
        Public coltivazioneEstSudSottoCemento As Double

        Public coltivazioneEstNordSottoTalco As Double
        Public coltivazioneEstNordSottoCemento As Double

        ''' <summary>
        ''' Per-zone sums of the two coltivazione parts. They are filled only after the reading loop
        ''' ends.
        ''' </summary>
        Public totColtivazioneNord As Double
        Public totColtivazioneSud As Double
        Public totColtivazioneEstSud As Double
        Public totColtivazioneEstNord As Double

        ''' <summary>
        ''' Tonnes of sterile_talcoso, computed as bucket tonnage times the summed talcoso value.
        ''' They are split by zone and sotto_talco like coltivazione, but counted for every row with
        ''' a known zona, whatever its work type.
        ''' </summary>
        Public talcosoNordSottoTalco As Double
        Public talcosoNordSottoCemento As Double


        Public talcosoSudSottoTalco As Double
        Public talcosoSudSottoCemento As Double

        Public talcosoEstSudSottoTalco As Double
        Public talcosoEstSudSottoCemento As Double

        Public talcosoEstNordSottoTalco As Double
        Public talcosoEstNordSottoCemento As Double

        ''' <summary>
        ''' Per-zone sums of the two talcoso parts, formed after those parts are rounded.
        ''' </summary>
        Public totTalcosoNord As Double
        Public totTalcosoSud As Double
        Public totTalcosoEstSud As Double
        Public totTalcosoEstNord As Double

        ''' <summary>
        ''' Tonnes of rows whose lavoro.rampe or cantiere.rampa flag is set, per zone.
        ''' </summary>
        Public scavoRampeNord As Double
        Public scavoRampeSud As Double
        Public scavoRampeEstSud As Double
        Public scavoRampeEstNord As Double


        ''' <summary>
        ''' Tonnes of rows with esplorazione set that failed the coltivazione-only test. The same
        ''' value can also be counted under scavoRampe or altroSterile.
        ''' </summary>
        Public esplorazioneNord As Double
        Public esplorazioneSud As Double
        Public esplorazioneEstSud As Double
        Public esplorazioneEstNord As Double

        ''' <summary>
        ''' Tonnes of rows with manutenzione set that failed the coltivazione-only test. Like
        ''' esplorazione, these can overlap with other categories.
        ''' </summary>
        Public manutenzioneNord As Double
        Public manutenzioneSud As Double
        Public manutenzioneEstSud As Double
        Public manutenzioneEstNord As Double

        ''' <summary>
        ''' Totals over all zones of rows with sotto_talco or sotto_cemento set. The two flags are
        ''' tested separately, so a row can count in both totals or in neither.
        ''' </summary>
        Public sottoTalco As Double
        Public sottoCemento As Double

        ''' <summary>
        ''' All sterile tonnes per zone, whatever the work type, for rows with zona 0, 1, 3 or 4.
        ''' </summary>
        Public totaleNord As Double
        Public totaleSud As Double
        Public totaleEstSud As Double
        Public totaleEstNord As Double
        ''' <summary>
        ''' Tonnes of rows that are neither coltivazione-only nor ramp work, from any zona value,
        ''' including values outside 0, 1, 3 and 4. It is not passed through the rounding step.
        ''' </summary>
        Public altroSterile As Double

    End Structure

    ''' <summary>
    ''' One row of TotaleSterilePerCdc: sterile in tonnes plus the cdc, subledger, lavoro and
    ''' cantiere it belongs to. Codes are empty and descriptions are n.s. when the link is missing.
    ''' </summary>
    Public Structure sterileCdc
        Public sterile As Double
        Public desc_cdc As String
        Public cdc As String
        Public desc_subledger As String
        Public subledger As String
        Public lavoro As String
        Public cantiere As String
        ''' <summary>
        ''' TotaleSterilePerCdc never assigns this field, so it is 0 in every record that method
        ''' returns.
        ''' </summary>
        Public gasolio As Double
    End Structure
    ''' <summary>
    ''' Calcola il totale dello sterile per categoria, nella Zona specificata. ZONA SCAVI NORD - ZONA SCAVI SUD - ZONA EST SUD - 
    ''' ZONA EST NORD. Se in idLivello è specificato un indice diverso da -1, viene calcolato il
    ''' totale per il livello specificato (ammassamento ammasso roccia)
    ''' </summary>
    ''' <param name="dataInizio">Data di inizio del periodo</param>
    ''' <param name="dataFine">Data di fine del periodo</param>
    ''' <param name="idLivello">Id del livello da calcolare</param>
    Public Function TotaleSterile(dataInizio As Date, dataFine As Date, Optional idLivello As Integer = -1, Optional coefficiente As Integer = 80) As totaliSterile

        Dim strSql As String
        Dim rec As SqlClient.SqlDataReader
        Dim sterile As Double
        Dim tonnellate As Double
        Dim talcoso As Double
        Dim totColtivazione As Double
        ' A structure declared with Dim already starts with every field at zero, including fields
        ' not reset below, so these assignments set the values it already holds.
        Dim tot As totaliSterile

        tot.coltivazioneNordSottoCemento = 0
        tot.coltivazioneNordSottoTalco = 0
        tot.coltivazioneSudSottoCemento = 0
        tot.coltivazioneSudSottoTalco = 0
        tot.coltivazioneEstSudSottoCemento = 0
        tot.coltivazioneEstSudSottoTalco = 0
        tot.coltivazioneEstNordSottoCemento = 0
        tot.coltivazioneEstNordSottoTalco = 0

        tot.talcosoNordSottoCemento = 0
        tot.talcosoNordSottoTalco = 0
        tot.talcosoSudSottoCemento = 0
        tot.talcosoSudSottoTalco = 0
        tot.talcosoEstSudSottoCemento = 0
        tot.talcosoEstSudSottoTalco = 0
        tot.talcosoEstNordSottoCemento = 0
        tot.talcosoEstNordSottoTalco = 0

        tot.esplorazioneNord = 0
        tot.esplorazioneSud = 0
        tot.esplorazioneEstSud = 0
        tot.esplorazioneEstNord = 0

        tot.manutenzioneNord = 0
        tot.manutenzioneSud = 0
        tot.manutenzioneEstSud = 0
        tot.manutenzioneEstNord = 0

        tot.scavoRampeNord = 0
        tot.scavoRampeEstSud = 0
        tot.scavoRampeEstNord = 0

        tot.sottoTalco = 0
        tot.sottoCemento = 0
        tot.totaleNord = 0
        tot.totaleEstSud = 0
        tot.totaleEstNord = 0

        ' rapportino drives the joins, so reports without estrazione rows still come back, with
        ' null tonnellate, and are skipped in the loop. Grouping by the report flags, zona, the
        ' lavoro flags, livello and cantiere rampa gives one summed sterile, grigio and talcoso
        ' per combination, and the whole combination is classified once.
        strSql = "select e.tonnellateBenna as tonnellate, r.sotto_talco, r.sotto_cemento, c.zona, sum(e.sterile) as sterile, sum(e.grigio) as grigio, "
        strSql = strSql & "sum(e.sterile_talcoso) as talcoso, l.coltivazione, l.rampe, l.esplorazione, l.manutenzione, c.livello, c.rampa "
        strSql = strSql & "from rapportino as r left join estrazione as e on e.rapportino = r.id "
        strSql = strSql & "left join lavoro as l on r.lavoro = l.id left join macchine as m on e.pala = m.id "
        strSql = strSql & "left join cantiere as c on r.cantiere = c.id "
        ' Both date bounds are inclusive and are inlined as quoted literals built by
        ' Utility.RestituisciData.
        strSql = strSql & "where data >= '" & Utility.RestituisciData(dataInizio, True)
        strSql = strSql & "' and data <= '" & Utility.RestituisciData(dataFine, True) & "' "

        ' idLivello is an Integer, so it is appended as a bare number without quotes.
        If idLivello <> -1 Then
            strSql = strSql & "and c.livello = " & idLivello & " "
        End If

        strSql = strSql & "group by e.tonnellateBenna, sotto_talco, sotto_cemento, c.zona, coltivazione, rampe, l.esplorazione, manutenzione, livello, c.rampa"

        Try
            ' The five work flags are re-read for every row. A null flag column counts as False.
            Dim rampa As Boolean
            Dim scavoRamp As Boolean
            Dim coltivazione As Boolean
            Dim esplorazione As Boolean
            Dim manutenzione As Boolean

            Utility.ApriConnessione()
            rec = Utility.LeggiDati(strSql)

            While rec.Read

                ' Rows with no bucket tonnage or no zona are ignored entirely and reach none of
                ' the totals.
                If Not (IsDBNull(rec("tonnellate"))) And Not (IsDBNull(rec("zona"))) Then

                    tonnellate = rec("tonnellate")

                    ' A null sterile sum counts as 0. The row still runs through the tests below,
                    ' but adds nothing to any total.
                    If IsDBNull(rec("sterile")) Then
                        sterile = 0
                    Else
                        sterile = rec("sterile")
                        sterile = sterile * tonnellate
                    End If

                    ' Each set flag adds the full row value, so a row with both sotto_talco and
                    ' sotto_cemento set contributes to both totals.
                    If rec("sotto_talco") Then
                        tot.sottoTalco += sterile
                    End If

                    If rec("sotto_cemento") Then
                        tot.sottoCemento += sterile
                    End If

                    ' zona 2, or any value other than 0, 1, 3 and 4, matches no case, so the row
                    ' adds to no zone total.
                    Select Case rec("zona")
                        Case 0
                            tot.totaleNord += sterile
                        Case 1
                            tot.totaleSud += sterile
                        Case 3
                            tot.totaleEstSud += sterile
                        Case 4
                            tot.totaleEstNord += sterile
                    End Select

                    ' Talcoso is split by zone and by sotto_talco only. A row without sotto_talco
                    ' goes to SottoCemento whatever its sotto_cemento flag says. For example,
                    ' bucket 10, talcoso sum 3, zona 1 and sotto_talco false adds 30 to
                    ' talcosoSudSottoCemento.
                    Select Case rec("zona")
                        Case 0
                            If rec("sotto_talco") Then

                                ' A null talcoso sum leaves the total unchanged. The tonnage
                                ' multiplication happens only when a sum exists.
                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoNordSottoTalco += talcoso
                                End If

                            Else
                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoNordSottoCemento += talcoso
                                End If

                            End If

                        Case 1
                            If rec("sotto_talco") Then

                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoSudSottoTalco += talcoso
                                End If
                            Else

                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoSudSottoCemento += talcoso
                                End If
                            End If
                        Case 3
                            If rec("sotto_talco") Then

                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoEstSudSottoTalco += talcoso
                                End If
                            Else

                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoEstSudSottoCemento += talcoso
                                End If
                            End If

                        Case 4
                            If rec("sotto_talco") Then
                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoEstNordSottoTalco += talcoso
                                End If
                            Else

                                If Not IsDBNull(rec("talcoso")) Then
                                    talcoso = tonnellate * rec("talcoso")
                                    tot.talcosoEstNordSottoCemento += talcoso
                                End If
                            End If
                    End Select

                    'VERIFICA CHE COLTIVAZIONE,RAMPE ED ESPLORAZIONE NON SIANO TUTTI CONTEMPORANEAMENTE A TRUE
                    If IsDBNull(rec("coltivazione")) Then
                        coltivazione = False
                    Else
                        coltivazione = rec("coltivazione")
                    End If

                    If IsDBNull(rec("rampe")) Then
                        rampa = False
                    Else
                        rampa = rec("rampe")
                    End If

                    ' rampa comes from the cantiere and rampe from the lavoro. Either one marks
                    ' the row as ramp work in the tests below.
                    If IsDBNull(rec("rampa")) Then
                        scavoRamp = False
                    Else
                        scavoRamp = rec("rampa")
                    End If

                    If IsDBNull(rec("esplorazione")) Then
                        esplorazione = False
                    Else
                        esplorazione = rec("esplorazione")
                    End If

                    If IsDBNull(rec("manutenzione")) Then
                        manutenzione = False
                    Else
                        manutenzione = rec("manutenzione")
                    End If


                    ' The coltivazione-only test requires coltivazione set, neither ramp flag and
                    ' esplorazione clear; manutenzione is not checked. For example, coltivazione
                    ' and esplorazione both True with no ramp flag fail the test, so the row goes
                    ' to altroSterile and also to esplorazione.
                    If coltivazione = True And Not (rampa Or scavoRamp) And esplorazione = False Then

                        ' totColtivazione is a running total that is only written to the console.
                        ' It is not part of the returned structure.
                        totColtivazione += sterile
                        Console.WriteLine(sterile & " - coltivazione. Totale: " & totColtivazione)

                        ' Rows whose zona is outside 0, 1, 3 and 4 pass the test but match no case
                        ' here, so their value is not stored in any coltivazione field.
                        Select Case rec("zona")
                            Case 0
                                If rec("sotto_talco") Then
                                    tot.coltivazioneNordSottoTalco += sterile
                                Else
                                    tot.coltivazioneNordSottoCemento += sterile
                                End If
                            Case 1
                                If rec("sotto_talco") Then
                                    tot.coltivazioneSudSottoTalco += sterile
                                Else
                                    tot.coltivazioneSudSottoCemento += sterile
                                End If
                            Case 3
                                If rec("sotto_talco") Then
                                    tot.coltivazioneEstSudSottoTalco += sterile
                                Else
                                    tot.coltivazioneEstSudSottoCemento += sterile
                                End If

                            Case 4
                                If rec("sotto_talco") Then
                                    tot.coltivazioneEstNordSottoTalco += sterile
                                Else
                                    tot.coltivazioneEstNordSottoCemento += sterile
                                End If

                        End Select

                    Else
                        ' Ramp work takes precedence over altroSterile. The esplorazione and
                        ' manutenzione checks below run in either case, so one value can be
                        ' counted in two or three categories.
                        If rampa Or scavoRamp Then
                            Select Case rec("zona")
                                Case 0
                                    tot.scavoRampeNord += sterile
                                Case 1
                                    tot.scavoRampeSud += sterile
                                Case 3
                                    tot.scavoRampeEstSud += sterile
                                Case 4
                                    tot.scavoRampeEstNord += sterile
                            End Select


                        Else
                            ' altroSterile is a single total with no split by zone or by sotto
                            ' flags.
                            tot.altroSterile += sterile
                        End If

                        ' This runs only for rows that failed the coltivazione-only test, so
                        ' esplorazione here never includes a pure coltivazione row.
                        If esplorazione = True Then
                            Select Case rec("zona")
                                Case 0
                                    tot.esplorazioneNord += sterile
                                Case 1
                                    tot.esplorazioneSud += sterile
                                Case 3
                                    tot.esplorazioneEstSud += sterile
                                Case 4
                                    tot.esplorazioneEstNord += sterile
                            End Select
                        End If

                        ' manutenzione adds whatever the ramp and esplorazione flags are, as long
                        ' as the row failed the coltivazione-only test.
                        If manutenzione = True Then
                            Select Case rec("zona")
                                Case 0
                                    tot.manutenzioneNord += sterile
                                Case 1
                                    tot.manutenzioneSud += sterile
                                Case 3
                                    tot.manutenzioneEstSud += sterile
                                Case 4
                                    tot.manutenzioneEstNord += sterile
                            End Select
                        End If
                    End If

                End If
            End While
            ' The reader and connection are closed before the rounding steps, which do no database
            ' work.
            rec.Close()
            Utility.ChiudiConnessione()

            ' FormatNumber returns text with two decimals, which is converted back to Double, so
            ' each field is rounded to two places. The Nord coltivazione total is then summed from
            ' the already rounded parts.
            tot.coltivazioneNordSottoCemento = FormatNumber(tot.coltivazioneNordSottoCemento, 2)
            tot.coltivazioneNordSottoTalco = FormatNumber(tot.coltivazioneNordSottoTalco, 2)
            tot.totColtivazioneNord = tot.coltivazioneNordSottoCemento + tot.coltivazioneNordSottoTalco

            ' For Sud, EstSud and EstNord the total is summed before its two parts are rounded, so
            ' it holds the sum of the unrounded values.
            tot.totColtivazioneSud = tot.coltivazioneSudSottoCemento + tot.coltivazioneSudSottoTalco
            tot.coltivazioneSudSottoCemento = FormatNumber(tot.coltivazioneSudSottoCemento, 2)
            tot.coltivazioneSudSottoTalco = FormatNumber(tot.coltivazioneSudSottoTalco, 2)

            tot.totColtivazioneEstSud = tot.coltivazioneEstSudSottoCemento + tot.coltivazioneEstSudSottoTalco
            tot.coltivazioneEstSudSottoCemento = FormatNumber(tot.coltivazioneEstSudSottoCemento, 2)
            tot.coltivazioneEstSudSottoTalco = FormatNumber(tot.coltivazioneEstSudSottoTalco, 2)

            tot.totColtivazioneEstNord = tot.coltivazioneEstNordSottoCemento + tot.coltivazioneEstNordSottoTalco
            tot.coltivazioneEstNordSottoCemento = FormatNumber(tot.coltivazioneEstNordSottoCemento, 2)
            tot.coltivazioneEstNordSottoTalco = FormatNumber(tot.coltivazioneEstNordSottoTalco, 2)

            tot.talcosoNordSottoCemento = FormatNumber(tot.talcosoNordSottoCemento, 2)
            tot.talcosoNordSottoTalco = FormatNumber(tot.talcosoNordSottoTalco, 2)

            tot.talcosoSudSottoCemento = FormatNumber(tot.talcosoSudSottoCemento, 2)
            tot.talcosoSudSottoTalco = FormatNumber(tot.talcosoSudSottoTalco, 2)

            tot.talcosoEstSudSottoCemento = FormatNumber(tot.talcosoEstSudSottoCemento, 2)
            tot.talcosoEstSudSottoTalco = FormatNumber(tot.talcosoEstSudSottoTalco, 2)

            tot.talcosoEstNordSottoCemento = FormatNumber(tot.talcosoEstNordSottoCemento, 2)
            tot.talcosoEstNordSottoTalco = FormatNumber(tot.talcosoEstNordSottoTalco, 2)

            ' All four talcoso totals are sums of parts already rounded by the lines above.
            tot.totTalcosoNord = tot.talcosoNordSottoCemento + tot.talcosoNordSottoTalco
            tot.totTalcosoSud = tot.talcosoSudSottoCemento + tot.talcosoSudSottoTalco
            tot.totTalcosoEstSud = tot.talcosoEstSudSottoCemento + tot.talcosoEstSudSottoTalco
            tot.totTalcosoEstNord = tot.talcosoEstNordSottoCemento + tot.talcosoEstNordSottoTalco

            tot.esplorazioneNord = FormatNumber(tot.esplorazioneNord, 2)
            tot.esplorazioneSud = FormatNumber(tot.esplorazioneSud, 2)
            tot.esplorazioneEstSud = FormatNumber(tot.esplorazioneEstSud, 2)
            tot.esplorazioneEstNord = FormatNumber(tot.esplorazioneEstNord, 2)

            tot.manutenzioneNord = FormatNumber(tot.manutenzioneNord, 2)
            tot.manutenzioneSud = FormatNumber(tot.manutenzioneSud, 2)
            tot.manutenzioneEstSud = FormatNumber(tot.manutenzioneEstSud, 2)
            tot.manutenzioneEstNord = FormatNumber(tot.manutenzioneEstNord, 2)


            tot.scavoRampeNord = FormatNumber(tot.scavoRampeNord, 2)
            tot.scavoRampeSud = FormatNumber(tot.scavoRampeSud, 2)
            tot.scavoRampeEstSud = FormatNumber(tot.scavoRampeEstSud, 2)
            tot.scavoRampeEstNord = FormatNumber(tot.scavoRampeEstNord, 2)

            tot.sottoCemento = FormatNumber(tot.sottoCemento, 2)
            tot.sottoTalco = FormatNumber(tot.sottoTalco, 2)
            tot.totaleNord = FormatNumber(tot.totaleNord, 2)
            tot.totaleSud = FormatNumber(tot.totaleSud, 2)
            tot.totaleEstSud = FormatNumber(tot.totaleEstSud, 2)
            tot.totaleEstNord = FormatNumber(tot.totaleEstNord, 2)

            Return tot

        Catch ex As Exception
            ' The connection is closed before the wrapped exception is thrown. Only the original
            ' message text is kept in it.
            Utility.ChiudiConnessione()
            Throw New Exception("Errore calcolo totale sterile. " & ex.Message)
        End Try


    End Function
    ''' <summary>
    ''' Monthly figures for one cantiere. Each array is created with ReDim (12), which gives indices
    ''' 0 to 12. LeggiDatiSterile writes month m at index m - 1, so indices 0 to 11 carry the data.
    ''' </summary>
    Structure recordSterileCantiere

        Public descCantiere As String
        Public sterileColtivazione() As Double
        Public sterileScavoRampe() As Double
        Public sterileEsplorazione() As Double
        Public sterileManutenzioneMiniera() As Double
        Public sterileNC() As Double
        Public metriAvanzamento() As Double

    End Structure

    ''' <summary>
    ''' Monthly figures for one level, with the same array layout as recordSterileCantiere. At the
    ''' end of LeggiDatiSterile each array holds the sum over the level's cantieri.
    ''' </summary>
    Structure recordSterileLivello

        Public descLivello As String
        ''' <summary>
        ''' Keyed by cantiere id (idC). Its values are boxed recordSterileCantiere, which are read
        ''' by unboxing a copy and written back by assignment.
        ''' </summary>
        Public cantieri As Hashtable
        Public sterileColtivazione() As Double
        Public sterileScavoRampe() As Double
        Public sterileEsplorazione() As Double
        Public sterileManutenzioneMiniera() As Double
        Public sterileNC() As Double
        Public metriAvanzamento() As Double
        'Per ciascun Livello di ciascuna zona ci sarà una hashtable di cantieri
    End Structure

    ''' <summary>
    ''' One Hashtable per zone, keyed by level id (idL) and holding boxed recordSterileLivello. nord
    ''' holds zona 0, sud zona 1, EstSud zona 3 and EstNord zona 4.
    ''' </summary>
    Structure datiSterile

        Public nord As Hashtable
        Public sud As Hashtable
        Public EstSud As Hashtable
        Public EstNord As Hashtable

    End Structure

    ''' <summary>
    ''' Runs the same monthly query once per zone. Levels and their cantieri are created as rows
    ''' arrive, then every level's monthly arrays are rebuilt from its cantieri. Rows are grouped by
    ''' month number alone, so a range longer than a year adds the same month of different years
    ''' together. An exception in any zone's block ends the method, and no partial result is
    ''' returned.
    ''' </summary>
    Function LeggiDatiSterile(dataInizio As Date, dataFine As Date) As datiSterile

        Dim strSql As String
        Dim rec As SqlClient.SqlDataReader
        Dim dati As datiSterile
        ' Scratch records reused across rows. Each is reset with Nothing before a new record is
        ' built from it.
        Dim livelloNord As recordSterileLivello = Nothing
        Dim livelloSud As recordSterileLivello = Nothing
        Dim livelloEstNord As recordSterileLivello = Nothing
        Dim livelloEstSud As recordSterileLivello = Nothing
        Dim cantiere As recordSterileCantiere = Nothing

        ' Dim leaves the Hashtable fields of the structure as Nothing, so all four tables are
        ' created before any query runs.
        dati.nord = New Hashtable
        dati.sud = New Hashtable
        dati.EstSud = New Hashtable
        dati.EstNord = New Hashtable

        ' The four queries differ only in the c.zona value. The condition on c.zona also drops
        ' reports without a cantiere. Grouping by month, level, cantiere, bucket tonnage and the
        ' four lavoro flags gives one summed sterile per combination.
        strSql = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.sterile) sterile, "
        strSql = strSql & "lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione "
        strSql = strSql & "from rapportino as r left join estrazione as e on e.rapportino = r.id left join cantiere as c on r.cantiere = c.id "
        strSql = strSql & "left join livelli as l on c.livello = l.id left join macchine as m on e.pala = m.id left join lavoro as lav on r.lavoro = lav.id "
        strSql = strSql & "where data >= '" & Utility.RestituisciData(dataInizio, True)
        strSql = strSql & "' and data <= '" & Utility.RestituisciData(dataFine, True)
        strSql = strSql & "' and c.zona = 0"
        strSql = strSql & " group by month(r.data), l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione  "

        Dim tonnellate As Double
        Dim sterile As Double

        Try
            Dim ind As Integer
            Dim idLivello, idCantiere As Integer
            Dim oArr As Object

            Utility.ApriConnessione()
            rec = Utility.LeggiDati(strSql)
            While rec.Read
                ' Rows with no bucket tonnage or no level description are skipped, so a cantiere
                ' without a level never appears in the result.
                If Not (IsDBNull(rec("tonnellate")) Or IsDBNull(rec("descL"))) Then
                    tonnellate = rec("tonnellate")
                    sterile = rec("sterile")
                    idLivello = rec("idL")
                    idCantiere = rec("idC")
                    ' A level record is created on the first row that names its id and looked up
                    ' again on later rows.
                    If dati.nord.ContainsKey(rec("idL")) Then
                        oArr = dati.nord(rec("idL"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileLivello
                            livelloNord = lTemp
                        Else
                            ' Unboxing gives a copy of the structure. Its arrays and cantieri
                            ' table are references, though, so changes made through livelloNord
                            ' reach the entry stored in dati.nord.
                            livelloNord = DirectCast(oArr, recordSterileLivello)
                        End If
                    Else
                        ' Nothing clears the scratch record so no arrays or cantieri table of the
                        ' previous level are carried over. The new Double arrays start filled with
                        ' zeros.
                        livelloNord = Nothing
                        livelloNord.cantieri = New Hashtable
                        ReDim livelloNord.metriAvanzamento(12)
                        ReDim livelloNord.sterileColtivazione(12)
                        ReDim livelloNord.sterileEsplorazione(12)
                        ReDim livelloNord.sterileManutenzioneMiniera(12)
                        ReDim livelloNord.sterileScavoRampe(12)
                        ReDim livelloNord.sterileNC(12)

                        livelloNord.descLivello = rec("descL")
                        ' Add boxes the record. cantieri was created before the Add, so the boxed
                        ' copy and livelloNord share the same Hashtable.
                        dati.nord.Add(rec("idL"), livelloNord)
                    End If

                    ' Cantiere lookup uses the current level's own table, so the same idC
                    ' appearing under two levels gives two separate records.
                    If livelloNord.cantieri.ContainsKey(rec("idC")) Then
                        'LEGGO LA STRUTTURA CORRISPONDENTE AL CANTIERE
                        oArr = livelloNord.cantieri(rec("idC"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileCantiere
                            cantiere = lTemp
                        Else
                            cantiere = DirectCast(oArr, recordSterileCantiere)
                        End If
                    Else
                        ' Nothing clears the scratch cantiere so it keeps nothing from the
                        ' previous one before its new arrays are made.
                        cantiere = Nothing
                        cantiere.descCantiere = rec("descC")
                        ReDim cantiere.metriAvanzamento(12)
                        ReDim cantiere.sterileColtivazione(12)
                        ReDim cantiere.sterileEsplorazione(12)
                        ReDim cantiere.sterileManutenzioneMiniera(12)
                        ReDim cantiere.sterileScavoRampe(12)
                        ReDim cantiere.sterileNC(12)
                        ' Sets months 0 to 11 to zero. Index 12 keeps the zero that a new Double
                        ' array already has.
                        For ind = 0 To 11
                            cantiere.metriAvanzamento(ind) = 0
                            cantiere.sterileColtivazione(ind) = 0
                            cantiere.sterileEsplorazione(ind) = 0
                            cantiere.sterileManutenzioneMiniera(ind) = 0
                            cantiere.sterileScavoRampe(ind) = 0
                            cantiere.sterileNC(ind) = 0
                        Next
                        'AGGIUNGO UN ELEMENTO ALLA HASHTABLE DEI CANTIERI
                        livelloNord.cantieri.Add(rec("idC"), cantiere)
                    End If

                    ' Flags are tried in the order coltivazione, rampe, esplorazione,
                    ' manutenzione, and the first True one takes the value; with none set, it goes
                    ' to sterileNC. Only the lavoro flags are used here, not the cantiere rampa
                    ' flag that TotaleSterile also checks. For example, mese 3, sterile 4 and
                    ' bucket 15 with only rampe set adds 60 to sterileScavoRampe(2).
                    If rec("coltivazione") Then
                        'Sono in coltivazione
                        cantiere.sterileColtivazione(rec("mese") - 1) += sterile * tonnellate
                    Else
                        'Sono in rampe
                        If rec("rampe") Then
                            cantiere.sterileScavoRampe(rec("mese") - 1) += sterile * tonnellate
                        Else
                            'Sono in Esplorazione
                            If rec("esplorazione") Then
                                cantiere.sterileEsplorazione(rec("mese") - 1) += sterile * tonnellate
                            Else
                                'E' manutenzione miniera
                                If rec("manutenzione") Then
                                    cantiere.sterileManutenzioneMiniera(rec("mese") - 1) += sterile * tonnellate
                                Else
                                    cantiere.sterileNC(rec("mese") - 1) += sterile * tonnellate

                                End If
                            End If
                        End If
                    End If
                    'Ho ottenuto la struttura del cantiere e la riscrivo nella hashtable
                    livelloNord.cantieri(rec("idC")) = cantiere
                End If

            End While
            ' The reader is closed before the connection, and only then does the next zone's query
            ' start.
            rec.Close()
            Utility.ChiudiConnessione()

        Catch ex As Exception
            Utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sterile nord." & ex.Message)
        End Try


        ' Same steps as the zona 0 block, filling dati.sud from rows with zona 1.
        strSql = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.sterile) sterile, "
        strSql = strSql & "lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione "
        strSql = strSql & "from rapportino as r left join estrazione as e on e.rapportino = r.id left join cantiere as c on r.cantiere = c.id "
        strSql = strSql & "left join livelli as l on c.livello = l.id left join macchine as m on e.pala = m.id left join lavoro as lav on r.lavoro = lav.id "
        strSql = strSql & "where data >= '" & Utility.RestituisciData(dataInizio, True)
        strSql = strSql & "' and data <= '" & Utility.RestituisciData(dataFine, True)
        strSql = strSql & "' and c.zona = 1"
        strSql = strSql & " group by month(r.data), l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione  "

        Try
            Dim ind As Integer
            Dim idLivello, idCantiere As Integer
            Dim oArr As Object
            Utility.ApriConnessione()
            rec = Utility.LeggiDati(strSql)
            While rec.Read
                If Not (IsDBNull(rec("tonnellate")) Or IsDBNull(rec("descL"))) Then
                    tonnellate = rec("tonnellate")
                    sterile = rec("sterile")
                    idLivello = rec("idL")
                    idCantiere = rec("idC")
                    ' Levels for this zone live in dati.sud only, so a level id seen in another
                    ' zone gets its own record here.
                    If dati.sud.ContainsKey(rec("idL")) Then
                        oArr = dati.sud(rec("idL"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileLivello
                            livelloSud = lTemp
                        Else
                            livelloSud = DirectCast(oArr, recordSterileLivello)
                        End If
                    Else
                        ' The scratch level is reset with Nothing so the previous level's cantieri
                        ' table is not reused.
                        livelloSud = Nothing
                        livelloSud.cantieri = New Hashtable
                        ReDim livelloSud.metriAvanzamento(12)
                        ReDim livelloSud.sterileColtivazione(12)
                        ReDim livelloSud.sterileEsplorazione(12)
                        ReDim livelloSud.sterileManutenzioneMiniera(12)
                        ReDim livelloSud.sterileScavoRampe(12)
                        ReDim livelloSud.sterileNC(12)

                        livelloSud.descLivello = rec("descL")
                        dati.sud.Add(rec("idL"), livelloSud)
                    End If

                    ' Cantieri are looked up inside the current Sud level only.
                    If livelloSud.cantieri.ContainsKey(rec("idC")) Then
                        'LEGGO LA STRUTTURA CORRISPONDENTE AL CANTIERE
                        oArr = livelloSud.cantieri(rec("idC"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileCantiere
                            cantiere = lTemp
                        Else
                            cantiere = DirectCast(oArr, recordSterileCantiere)
                        End If
                    Else
                        cantiere = Nothing
                        cantiere.descCantiere = rec("descC")
                        ReDim cantiere.metriAvanzamento(12)
                        ReDim cantiere.sterileColtivazione(12)
                        ReDim cantiere.sterileEsplorazione(12)
                        ReDim cantiere.sterileManutenzioneMiniera(12)
                        ReDim cantiere.sterileScavoRampe(12)
                        ReDim cantiere.sterileNC(12)
                        For ind = 0 To 11
                            cantiere.metriAvanzamento(ind) = 0
                            cantiere.sterileColtivazione(ind) = 0
                            cantiere.sterileEsplorazione(ind) = 0
                            cantiere.sterileManutenzioneMiniera(ind) = 0
                            cantiere.sterileScavoRampe(ind) = 0
                            cantiere.sterileNC(ind) = 0
                        Next

                        'AGGIUNGO UN ELEMENTO ALLA HASHTABLE DEI CANTIERI
                        livelloSud.cantieri.Add(rec("idC"), cantiere)
                    End If

                    ' Same first-match order as the zona 0 block: coltivazione, rampe,
                    ' esplorazione, manutenzione, then sterileNC.
                    If rec("coltivazione") Then
                        'Sono in coltivazione
                        cantiere.sterileColtivazione(rec("mese") - 1) += sterile * tonnellate
                    Else
                        'Sono in rampe
                        If rec("rampe") Then
                            cantiere.sterileScavoRampe(rec("mese") - 1) += sterile * tonnellate
                        Else
                            'Sono in Esplorazione
                            If rec("esplorazione") Then
                                cantiere.sterileEsplorazione(rec("mese") - 1) += sterile * tonnellate
                            Else
                                'E' manutenzione miniera
                                If rec("manutenzione") Then
                                    cantiere.sterileManutenzioneMiniera(rec("mese") - 1) += sterile * tonnellate
                                Else
                                    cantiere.sterileNC(rec("mese") - 1) += sterile * tonnellate

                                End If
                            End If
                        End If
                    End If
                    'Ho ottenuto la struttura del cantiere e la riscrivo nella hashtable
                    livelloSud.cantieri(rec("idC")) = cantiere
                End If

            End While
            rec.Close()
            Utility.ChiudiConnessione()
        Catch ex As Exception
            Utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sterile sud." & ex.Message)
        End Try

        ' Same steps again for zona 3, filling dati.EstSud.
        strSql = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.sterile) sterile, "
        strSql = strSql & "lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione "
        strSql = strSql & "from rapportino as r left join estrazione as e on e.rapportino = r.id left join cantiere as c on r.cantiere = c.id "
        strSql = strSql & "left join livelli as l on c.livello = l.id left join macchine as m on e.pala = m.id left join lavoro as lav on r.lavoro = lav.id "
        strSql = strSql & "where data >= '" & Utility.RestituisciData(dataInizio, True)
        strSql = strSql & "' and data <= '" & Utility.RestituisciData(dataFine, True)
        strSql = strSql & "' and c.zona = 3"
        strSql = strSql & " group by month(r.data), l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione  "

        Try
            Dim ind As Integer
            Dim idLivello, idCantiere As Integer

            Dim oArr As Object
            Utility.ApriConnessione()
            rec = Utility.LeggiDati(strSql)
            While rec.Read
                If Not (IsDBNull(rec("tonnellate")) Or IsDBNull(rec("descL"))) Then
                    tonnellate = rec("tonnellate")
                    sterile = rec("sterile")
                    idLivello = rec("idL")
                    idCantiere = rec("idC")
                    ' Levels for zona 3 are kept apart from the other zones in dati.EstSud.
                    If dati.EstSud.ContainsKey(rec("idL")) Then
                        oArr = dati.EstSud(rec("idL"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileLivello
                            livelloEstSud = lTemp
                        Else
                            livelloEstSud = DirectCast(oArr, recordSterileLivello)
                        End If
                    Else
                        livelloEstSud = Nothing
                        livelloEstSud.cantieri = New Hashtable
                        ReDim livelloEstSud.metriAvanzamento(12)
                        ReDim livelloEstSud.sterileColtivazione(12)
                        ReDim livelloEstSud.sterileEsplorazione(12)
                        ReDim livelloEstSud.sterileManutenzioneMiniera(12)
                        ReDim livelloEstSud.sterileScavoRampe(12)
                        ReDim livelloEstSud.sterileNC(12)
                        livelloEstSud.descLivello = rec("descL")
                        dati.EstSud.Add(rec("idL"), livelloEstSud)
                    End If

                    If livelloEstSud.cantieri.ContainsKey(rec("idC")) Then
                        'LEGGO LA STRUTTURA CORRISPONDENTE AL CANTIERE
                        oArr = livelloEstSud.cantieri(rec("idC"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileCantiere
                            cantiere = lTemp
                        Else
                            cantiere = DirectCast(oArr, recordSterileCantiere)
                        End If
                    Else
                        cantiere = Nothing
                        cantiere.descCantiere = rec("descC")
                        ReDim cantiere.metriAvanzamento(12)
                        ReDim cantiere.sterileColtivazione(12)
                        ReDim cantiere.sterileEsplorazione(12)
                        ReDim cantiere.sterileManutenzioneMiniera(12)
                        ReDim cantiere.sterileScavoRampe(12)
                        ReDim cantiere.sterileNC(12)
                        For ind = 0 To 11
                            cantiere.metriAvanzamento(ind) = 0
                            cantiere.sterileColtivazione(ind) = 0
                            cantiere.sterileEsplorazione(ind) = 0
                            cantiere.sterileManutenzioneMiniera(ind) = 0
                            cantiere.sterileScavoRampe(ind) = 0
                            cantiere.sterileNC(ind) = 0
                        Next
                        'AGGIUNGO UN ELEMENTO ALLA HASHTABLE DEI CANTIERI
                        livelloEstSud.cantieri.Add(rec("idC"), cantiere)
                    End If

                    If rec("coltivazione") Then
                        'Sono in coltivazione
                        cantiere.sterileColtivazione(rec("mese") - 1) += sterile * tonnellate
                    Else
                        'Sono in rampe
                        If rec("rampe") Then
                            cantiere.sterileScavoRampe(rec("mese") - 1) += sterile * tonnellate
                        Else
                            'Sono in Esplorazione
                            If rec("esplorazione") Then
                                cantiere.sterileEsplorazione(rec("mese") - 1) += sterile * tonnellate
                            Else
                                'E' manutenzione miniera
                                If rec("manutenzione") Then
                                    cantiere.sterileManutenzioneMiniera(rec("mese") - 1) += sterile * tonnellate
                                Else
                                    cantiere.sterileNC(rec("mese") - 1) += sterile * tonnellate

                                End If
                            End If
                        End If
                    End If
                    'Ho ottenuto la struttura del cantiere e la riscrivo nella hashtable
                    livelloEstSud.cantieri(rec("idC")) = cantiere
                End If

            End While
            rec.Close()
            Utility.ChiudiConnessione()
        Catch ex As Exception
            Utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sterile Estsud." & ex.Message)
        End Try

        ' Same steps again for zona 4, filling dati.EstNord.
        strSql = "select month(r.data) as mese, l.id as idL, l.descrizione as descL, c.id as idC, c.nome as descC, e.tonnellateBenna as tonnellate, sum(e.sterile) sterile, "
        strSql = strSql & "lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione "
        strSql = strSql & "from rapportino as r left join estrazione as e on e.rapportino = r.id left join cantiere as c on r.cantiere = c.id "
        strSql = strSql & "left join livelli as l on c.livello = l.id left join macchine as m on e.pala = m.id left join lavoro as lav on r.lavoro = lav.id "
        strSql = strSql & "where data >= '" & Utility.RestituisciData(dataInizio, True)
        strSql = strSql & "' and data <= '" & Utility.RestituisciData(dataFine, True)
        strSql = strSql & "' and c.zona = 4"
        strSql = strSql & " group by month(r.data), l.id, l.descrizione, c.id, c.nome, e.tonnellateBenna, lav.coltivazione, lav.rampe, lav.esplorazione, lav.manutenzione  "

        Try
            Dim ind As Integer
            Dim idLivello, idCantiere As Integer

            Dim oArr As Object
            Utility.ApriConnessione()
            rec = Utility.LeggiDati(strSql)
            While rec.Read
                If Not (IsDBNull(rec("tonnellate")) Or IsDBNull(rec("descL"))) Then
                    tonnellate = rec("tonnellate")
                    sterile = rec("sterile")
                    idLivello = rec("idL")
                    idCantiere = rec("idC")
                    ' Levels for zona 4 are kept apart from the other zones in dati.EstNord.
                    If dati.EstNord.ContainsKey(rec("idL")) Then
                        oArr = dati.EstNord(rec("idL"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileLivello
                            livelloEstNord = lTemp
                        Else
                            livelloEstNord = DirectCast(oArr, recordSterileLivello)
                        End If
                    Else
                        livelloEstNord = Nothing
                        livelloEstNord.cantieri = New Hashtable
                        ReDim livelloEstNord.metriAvanzamento(12)
                        ReDim livelloEstNord.sterileColtivazione(12)
                        ReDim livelloEstNord.sterileEsplorazione(12)
                        ReDim livelloEstNord.sterileManutenzioneMiniera(12)
                        ReDim livelloEstNord.sterileScavoRampe(12)
                        ReDim livelloEstNord.sterileNC(12)

                        livelloEstNord.descLivello = rec("descL")
                        dati.EstNord.Add(rec("idL"), livelloEstNord)
                    End If

                    If livelloEstNord.cantieri.ContainsKey(rec("idC")) Then
                        'LEGGO LA STRUTTURA CORRISPONDENTE AL CANTIERE
                        oArr = livelloEstNord.cantieri(rec("idC"))
                        If oArr Is Nothing Then
                            Dim lTemp As New recordSterileCantiere
                            cantiere = lTemp
                        Else
                            cantiere = DirectCast(oArr, recordSterileCantiere)
                        End If
                    Else
                        cantiere = Nothing
                        cantiere.descCantiere = rec("descC")
                        ReDim cantiere.metriAvanzamento(12)
                        ReDim cantiere.sterileColtivazione(12)
                        ReDim cantiere.sterileEsplorazione(12)
                        ReDim cantiere.sterileManutenzioneMiniera(12)
                        ReDim cantiere.sterileScavoRampe(12)
                        ReDim cantiere.sterileNC(12)
                        For ind = 0 To 11
                            cantiere.metriAvanzamento(ind) = 0
                            cantiere.sterileColtivazione(ind) = 0
                            cantiere.sterileEsplorazione(ind) = 0
                            cantiere.sterileManutenzioneMiniera(ind) = 0
                            cantiere.sterileScavoRampe(ind) = 0
                            cantiere.sterileNC(ind) = 0
                        Next
                        'AGGIUNGO UN ELEMENTO ALLA HASHTABLE DEI CANTIERI
                        livelloEstNord.cantieri.Add(rec("idC"), cantiere)
                    End If

                    If rec("coltivazione") Then
                        'Sono in coltivazione
                        cantiere.sterileColtivazione(rec("mese") - 1) += sterile * tonnellate
                    Else
                        'Sono in rampe
                        If rec("rampe") Then
                            cantiere.sterileScavoRampe(rec("mese") - 1) += sterile * tonnellate
                        Else
                            'Sono in Esplorazione
                            If rec("esplorazione") Then
                                cantiere.sterileEsplorazione(rec("mese") - 1) += sterile * tonnellate
                            Else
                                'E' manutenzione miniera
                                If rec("manutenzione") Then
                                    cantiere.sterileManutenzioneMiniera(rec("mese") - 1) += sterile * tonnellate
                                Else
                                    cantiere.sterileNC(rec("mese") - 1) += sterile * tonnellate

                                End If
                            End If
                        End If
                    End If
                    'Ho ottenuto la struttura del cantiere e la riscrivo nella hashtable
                    livelloEstNord.cantieri(rec("idC")) = cantiere
                End If

            End While
            rec.Close()
            Utility.ChiudiConnessione()
        Catch ex As Exception
            Utility.ChiudiConnessione()
            Throw New Exception("Errore caricamento dati sterile EstNord." & ex.Message)
        End Try

        ' Each level's arrays are rebuilt from its cantieri. For each month index 0 to 11, the
        ' level value is reset to zero and then every cantiere's value for that month is added.
        ' For example, two cantieri holding 60 and 40 in sterileColtivazione(0) give the level 100
        ' there.
        For Each livello In dati.nord.Values

            ' livelloNord is an unboxed copy, but its arrays are the ones stored in the table, so
            ' the sums written below land in dati.nord.
            livelloNord = livello

            For ind = 0 To 11
                livelloNord.metriAvanzamento(ind) = 0
                livelloNord.sterileColtivazione(ind) = 0
                livelloNord.sterileEsplorazione(ind) = 0
                livelloNord.sterileManutenzioneMiniera(ind) = 0
                livelloNord.sterileNC(ind) = 0
                livelloNord.sterileScavoRampe(ind) = 0

                ' The cantieri table is walked once per month index, twelve passes in all for each
                ' level.
                For Each cant As recordSterileCantiere In livelloNord.cantieri.Values
                    'aggiorno i valori nel livello in base al valore del cantiere
                    cantiere = cant
                    livelloNord.metriAvanzamento(ind) += cantiere.metriAvanzamento(ind)
                    livelloNord.sterileColtivazione(ind) += cantiere.sterileColtivazione(ind)
                    livelloNord.sterileEsplorazione(ind) += cantiere.sterileEsplorazione(ind)
                    livelloNord.sterileManutenzioneMiniera(ind) += cantiere.sterileManutenzioneMiniera(ind)
                    livelloNord.sterileNC(ind) += cantiere.sterileNC(ind)
                    livelloNord.sterileScavoRampe(ind) += cantiere.sterileScavoRampe(ind)
                Next
            Next
        Next

        ' Same rebuild for the zona 1 levels in dati.sud, writing through the shared arrays of
        ' each copy.
        For Each livello In dati.sud.Values

            livelloSud = livello

            For ind = 0 To 11
                livelloSud.metriAvanzamento(ind) = 0
                livelloSud.sterileColtivazione(ind) = 0
                livelloSud.sterileEsplorazione(ind) = 0
                livelloSud.sterileManutenzioneMiniera(ind) = 0
                livelloSud.sterileNC(ind) = 0
                livelloSud.sterileScavoRampe(ind) = 0
                For Each cant As recordSterileCantiere In livelloSud.cantieri.Values
                    'aggiorno i valori nel livello in base al valore del cantiere
                    cantiere = cant
                    livelloSud.metriAvanzamento(ind) += cantiere.metriAvanzamento(ind)
                    livelloSud.sterileColtivazione(ind) += cantiere.sterileColtivazione(ind)
                    livelloSud.sterileEsplorazione(ind) += cantiere.sterileEsplorazione(ind)
                    livelloSud.sterileManutenzioneMiniera(ind) += cantiere.sterileManutenzioneMiniera(ind)
                    livelloSud.sterileNC(ind) += cantiere.sterileNC(ind)
                    livelloSud.sterileScavoRampe(ind) += cantiere.sterileScavoRampe(ind)
                Next
            Next
        Next

        ' Same rebuild for the zona 3 levels in dati.EstSud.
        For Each livello In dati.EstSud.Values

            livelloEstSud = livello

            For ind = 0 To 11
                livelloEstSud.metriAvanzamento(ind) = 0
                livelloEstSud.sterileColtivazione(ind) = 0
                livelloEstSud.sterileEsplorazione(ind) = 0
                livelloEstSud.sterileManutenzioneMiniera(ind) = 0
                livelloEstSud.sterileNC(ind) = 0
                livelloEstSud.sterileScavoRampe(ind) = 0
                For Each cant As recordSterileCantiere In livelloEstSud.cantieri.Values
                    'aggiorno i valori nel livello in base al valore del cantiere
                    cantiere = cant
                    livelloEstSud.metriAvanzamento(ind) += cantiere.metriAvanzamento(ind)
                    livelloEstSud.sterileColtivazione(ind) += cantiere.sterileColtivazione(ind)
                    livelloEstSud.sterileEsplorazione(ind) += cantiere.sterileEsplorazione(ind)
                    livelloEstSud.sterileManutenzioneMiniera(ind) += cantiere.sterileManutenzioneMiniera(ind)
                    livelloEstSud.sterileNC(ind) += cantiere.sterileNC(ind)
                    livelloEstSud.sterileScavoRampe(ind) += cantiere.sterileScavoRampe(ind)
                Next
            Next
        Next

        ' Same rebuild for the zona 4 levels in dati.EstNord.
        For Each livello In dati.EstNord.Values

            livelloEstNord = livello

            For ind = 0 To 11
                livelloEstNord.metriAvanzamento(ind) = 0
                livelloEstNord.sterileColtivazione(ind) = 0
                livelloEstNord.sterileEsplorazione(ind) = 0
                livelloEstNord.sterileManutenzioneMiniera(ind) = 0
                livelloEstNord.sterileNC(ind) = 0
                livelloEstNord.sterileScavoRampe(ind) = 0
                For Each cant As recordSterileCantiere In livelloEstNord.cantieri.Values
                    'aggiorno i valori nel livello in base al valore del cantiere
                    cantiere = cant
                    livelloEstNord.metriAvanzamento(ind) += cantiere.metriAvanzamento(ind)
                    livelloEstNord.sterileColtivazione(ind) += cantiere.sterileColtivazione(ind)
                    livelloEstNord.sterileEsplorazione(ind) += cantiere.sterileEsplorazione(ind)
                    livelloEstNord.sterileManutenzioneMiniera(ind) += cantiere.sterileManutenzioneMiniera(ind)
                    livelloEstNord.sterileNC(ind) += cantiere.sterileNC(ind)
                    livelloEstNord.sterileScavoRampe(ind) += cantiere.sterileScavoRampe(ind)

                Next
            Next
        Next

        ' A zone table is empty when no row of that zone passed the tonnage and level checks.
        Return dati

    End Function
End Class
