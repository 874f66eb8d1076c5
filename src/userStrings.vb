''' <summary>
''' Each text is identified by its explicit number, not its position. Numbers are grouped by
''' hundreds per area: 1xx menus, 2xx players tab, 3xx round tab, 4xx results and pools, 5xx
''' printing, 6xx dialogs, 7xx messages. VB accepts two names with the same value, which would make
''' them share one text, so a new entry needs an unused number.
''' </summary>
Public Enum userStrings
    'Allgemeine Zeichenketten
    appTitel = 1
    
    'Zeichenketten, die auf der Oberfläche erscheinen:
    'Hauptmenü
    '   Menü "Datei"
    menueDatei = 101
    '       Unter-Menüpunkt "Neu"
    menueTurnierNeu = 102
    '       Unter-Menüpunkt "Laden"
    menueTurnierLaden = 103
    '       Unter-Menüpunkt "Speichern"
    menueTurnierSpeichern = 104
    '       Unter-Menüpunkt "Speichern unter"
    menueTurnierSpeichernUnter = 105
    '       Unter-Menüpunkt "Runde erzeugen"
    menueRundeerzeugen = 106
    '           Unter-Menüpunkt "Runde zufällig erzeugen"
    menueRundeerzeugenZufaellig = 107
    '           Unter-Menüpunkt "Runde zufällig innerhalb des Pools erzeugen"
    menueRundeerzeugenZufaelligPool = 108
    '           Unter-Menüpunkt "Schweizer System"
    menueRundeerzeugenSchweizersystem = 109
    '           Unter-Menüpunkt "Schweizer System innerhalb des Pools"
    menueRundeerzeugenSchweizersystemPool = 110
    '           Unter-Menüpunkt "Runde manuell erzeugen"
    menueRundeerzeugenManuell = 111
    ''' <summary>
    ''' 122 to 124 continue after 121, because 112 to 121 are already taken by the entries below.
    ''' </summary>
    menueRundefüllen = 122
    '           Unter-Menüpunkt "Runde nach BCHR2018 erzeugen"
    menueRundeerzeugenHistorisch = 123
    '           Unter-Menüpunkt "Runde nach BCHR2018 im Pool"
    menueRundeerzeugenHistorischPool = 124

    '       Unter-Menüpunkt "Drucken"
    menueDrucken = 112
    '           Unter-Menüpunkt "Aktuelle Seite drucken"
    menueDruckenAktuelleSeite = 113
    '           Unter-Menüpunkt "Nur Paarungen drucken"
    menueDruckenNurPaarungen = 114
    '           Unter-Menüpunkt "Einstellungen"
    menueDruckenEinstellungen = 115
    '       Unter-Menüpunkt "Sprache"
    menueSprache = 116
    '           Unter-Menüpunkt "Sprache auswählen"
    menueSpracheSpracheAuswaehlen = 117
    '           Unter-Menüpunkt "Datensätze exportieren"
    menueTurnierExportieren = 120
    '           Unter-Menüpunkt "Datensätze importieren"
    menueTurnierSpielerdatenImportieren = 121
    '       Unter-Menüpunkt "Info"
    menueInfo = 118
    '           Unter-Menüpunkt "Info"
    menueInfoInfo = 119
    '       Unter-Menüpunkt "Turnier"
    menueTurnier = 125
    '   Unter-Menüpunkt "Schließen"
    menueSchließen = 126

    'Register "Spieler/Player"
    gridViewPlayerTabTitel = 201
    gridViewPlayerTitel = 202
    gridViewPlayerSpalteName = 203
    gridViewPlayerSpalteVorname = 204
    gridViewPlayerSpalteArmee = 205
    gridViewPlayerSpalteBGAnzahl = 206
    gridViewPlayerSpalteJahr = 207
    gridViewPlayerSpalteVChr = 208

    'Register "Runde/Round"
    gridViewRundeTabTitel = 301
    gridViewRundeTitel = 302
    gridViewRundeSpalteSpieler = 303
    gridViewRundeBGAnzahl = 304
    gridViewRundeAttrition = 305
    gridViewRundePunkte = 306
    ''' <summary>
    ''' 309 continues after 308, which the two buttons below already hold.
    ''' </summary>
    gridViewRundeTisch = 309
    'Unterbuttons "Zufügen" und "Löschen"
    gridViewRundeZufuegenButton = 307
    gridViewRundeLoeschenButton = 308

    'Register "Ergebnisse/Results"
    gridViewErgebnisseTabTitel = 401
    gridViewErgebnisseTitel = 402
    gridViewErgebnisseSpaltePlatz = 403
    gridViewErgebnisseSpalteSpieler = 404
    gridViewErgebnisseSpalteArmee = 405
    gridViewErgebnisseSpaltePunkte = 406

    'Register "Pools"
    gridViewPoolsTabTitel = 451
    gridViewPoolsPool = 452
    gridViewPoolsSpalteSpieler = 453
    gridViewPoolsOhnePool = 454
    'Checkbox "Punktvergabe nach britischem System"
    checkInfoBritishSystem = 455
    infoMaxAltDistance = 456

    'Zeichenketten, die für den Druck benötigt werden:
    'Drucken Spielerliste
    printerPlayerlistTitel = 501
    'Drucken Ergebnisliste
    printerResultlistTitel = 502
    printerResultlistSpieler = 503
    printerResultlistAttrition = 504
    PrinterResultlistPunkte = 505
    'Drucken Paarungsliste
    printerPairinglistTitel = 506
    ''' <summary>
    ''' 512 continues after 511, the printer error message, because 507 to 511 are taken.
    ''' </summary>
    printerPairinglistTisch = 512
    'Drucken Tabelle
    printerTabelleTitel = 507
    printerTabellePosition = 508
    'Drucken Pools
    printerPoolsTitel = 509
    printerPoolsPool = 510

    'Fehlermeldung beim Drucken
    printerErrorMessage = 511

    'Zeichenketten, die in Dialogen benötigt werden:
    'Dialog "Runde löschen"
    dialogDeleteRoundTitel = 601
    dialogDeleteRoundMessage = 602
    dialogDeleteRoundOKButton = 603
    dialogDeleteRoundAbortButton = 604
    'Dialog "Pool zuweisen"
    dialogDefinePoolTitel = 611
    dialogDefinePoolMessage = 612
    dialogDefinePoolOKButton = 613
    dialogDefinePoolAbortButton = 614
    'Dialog "Neues Turnier anlegen"
    dialogNewTournamentTitel = 621
    dialogNewTournamentName = 622
    dialogNewTournamentBGNumberFixed = 623
    dialogNewTournamentOKButton = 624
    dialogNewTournamentAbortButton = 625
    dialogNewTournamentUseDigit = 626
    dialogNewTournamentOddPlayerHeader = 627
    dialogNewTournamentScoringText = 628
    ''' <summary>
    ''' These start at 10629 because a plain 629 to 635 would overlap 631 to 634 of the
    ''' unsaved-changes dialog.
    ''' </summary>
    dialogNewTournamentScoringZero = 10629
    dialogNewTournamentScoringTen = 10630
    dialogNewTournamentScoringAverage = 10631
    dialogNewTournamentPositionText = 10632
    dialogNewTournamentPositionRandom = 10633
    dialogNewTournamentPositionBottom = 10634
    dialogNewTournamentFirstTableNumber = 10635
    'Dialog "Ungesicherte Änderungen verwerfen?"
    dialogUnsafedTournamentTitel = 631
    dialogUnsafedTournamentMessage = 632
    dialogUnsafedTournamentOKButton = 633
    dialogUnsafedTournamentAbortButton = 634

    'Dialog "Sprache auswählen"
    dialogSelectLanguageTitel = 641
    dialogSelectLanguageOKButton = 642

    'Zeichenketten, die in Meldungen benötigt werden:
    'Fehlermeldung, in der jeder gegen jeden gespielt hat
    messageNewRoundNoLegalConstellation = 701

    'Fehlermeldung wenn Spieler nicht gelöscht werden kann
    messagePlayerNotDeletable = 702

    'Fehlermeldung wenn Spieler nicht gelöscht wird
    messagePlayerDeletingFailed = 703

    'Fehlermeldung wenn Spieler gegen sich selbst spielen soll
    messagePlayerNotVsHimself = 704

    'Fehlermeldung wenn beim Laden der Datei ein Fehler auftritt
    messageErrorWhileLoading = 705

    'Fehlermeldung wenn statt einer Zahl ungültiger Wert
    messageOnlyEnterNumbers = 706

    'Fehlermeldung wenn Pool für zufällige Abarbeitung zu groß ist
    messageToBigPoolRandom = 707

    'Fehlermeldung wenn Schweizer System bei diesem Pool nicht funktioniert
    messageToBigPoolSwiss = 708

    'Dummyname für Dummy
    dummyPlayerName = 800

    'Anzeigenamen für Armeelisten
    armyListSelectorAll = 850

    'Teamturniere
    teamTournament = 100000
    ''' <summary>
    ''' Team texts use their own range from 100000, clear of all the hundreds groups above.
    ''' </summary>
    teamSize = 100001
    teams = 100002
    teamPageHeadline = 100003
    teamPeriodName = 100004
    teamAvailablePlayers = 100005
    teamColumnHeadline = 100006
    teamAllPlayers = 100007
    team = 100008
    teamlist = 100009
End Enum
