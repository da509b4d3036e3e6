-- Grundschema der Datenbank: die 15 Tabellen, die das Programm liest und schreibt.
-- Spaltennamen exakt wie die öffentlichen Felder der Klassen (Laden per Reflection, Groß-/Kleinschreibung zählt).

CREATE TABLE ProgrammVerwaltung (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    WindowsLoginsSindUsernamen bit NULL,
    BenutzerRegistrierungErlauben bit NULL,
    StandardBenutzerBerechtigung int NULL,
    ProduktFassung int NULL,
    UpdateIntervall int NULL,
    UpdateGesuchtAm datetime NULL,
    ProgrammStand nvarchar(50) NULL,
    KatalogStand nvarchar(50) NULL,
    MusterStand nvarchar(50) NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE Benutzer (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Benutzername nvarchar(256) NOT NULL,
    Passwort nvarchar(max) NULL,
    Vorname nvarchar(255) NULL,
    Nachname nvarchar(255) NULL,
    Kommentar nvarchar(max) NULL,
    Berechtigung int NULL,
    Rolle int NULL,
    IstVorgabe bit NULL,
    IstGesperrt bit NULL,
    IstGeloescht bit NOT NULL DEFAULT 0,
    MussPasswortAendern bit NULL,
    LoginAm datetime NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE BenutzerBrancheRolle (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    BenutzerId int NOT NULL,
    BrancheCode int NOT NULL,
    RolleCode int NOT NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE Personal (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Uuid uniqueidentifier NOT NULL,
    AnredeCode int NULL,
    GeschlechtCode nvarchar(10) NULL,
    Vorname nvarchar(255) NULL,
    Nachname nvarchar(255) NULL,
    Funktion nvarchar(255) NULL,
    Titel nvarchar(255) NULL,
    Geburtsdatum datetime NULL,
    Geburtsort nvarchar(255) NULL,
    Adresse nvarchar(255) NULL,
    Adresszusatz nvarchar(255) NULL,
    Plz nvarchar(100) NULL,
    Ort nvarchar(100) NULL,
    Land nvarchar(100) NULL,
    Kommentar nvarchar(max) NULL,
    IstErsteller bit NULL,
    IstVerantwortlicher bit NULL,
    IstPruefer bit NULL,
    IstGeloescht bit NOT NULL DEFAULT 0,
    UnternehmensId int NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE Organisationseinheit (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Uuid uniqueidentifier NOT NULL,
    Bezeichnung1 nvarchar(255) NULL,
    Bezeichnung2 nvarchar(255) NULL,
    Bezeichnung3 nvarchar(255) NULL,
    Anschrift1 nvarchar(255) NULL,
    Anschrift2 nvarchar(255) NULL,
    Anschrift3 nvarchar(255) NULL,
    Logo nvarchar(max) NULL,
    Icon nvarchar(max) NULL,
    Kommentar nvarchar(max) NULL,
    OrganisationsTypCode int NOT NULL DEFAULT 2,
    BrancheCode int NULL,
    OrgIdUnternehmen int NULL,
    OrgIdVater int NULL,
    PositionInEbene int NULL,
    IstMuster bit NULL,
    AktivStatusCode int NULL,
    Stand nvarchar(50) NULL,
    GesperrtAm datetime NULL,
    GesperrtDurchBenutzerId int NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE OrganisationsDokument (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    OrgId int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    Hinweise nvarchar(max) NULL,
    Pfad nvarchar(max) NULL
)
GO

CREATE TABLE GefaehrdungsBeurteilung (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Uuid uniqueidentifier NOT NULL,
    OrgId int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    Stand nvarchar(50) NULL,
    ErgaenzendeAngaben nvarchar(max) NULL,
    ErweitertesDeckblatt bit NULL,
    ErweitertBetriebsarzt nvarchar(max) NULL,
    ErweitertBetriebsrat nvarchar(max) NULL,
    ErweitertFasi nvarchar(max) NULL,
    ErweitertFuehrunskraft nvarchar(max) NULL,
    ErweitertMitarbeiter nvarchar(max) NULL,
    ErweitertSicherheitsbeauftragte nvarchar(max) NULL,
    ErweitertWeitere nvarchar(max) NULL,
    StandardwerteZeilen bit NULL,
    StandardMassnahmeWer int NULL,
    StandardMassnahmeWann datetime NULL,
    StandardMassnahmeWie bit NULL,
    StandardWirksamkeitWer int NULL,
    StandardWirksamkeitWann datetime NULL,
    StandardWirksamkeitWie bit NULL,
    BearbeitungsstatusText nvarchar(255) NULL,
    ErstelltDurchPersonalId int NULL,
    RisikoMatrixCode int NULL,
    KatalogVersionId int NULL,
    GefaehrdungsZeilenSortierung nvarchar(max) NULL,
    GesperrtAm datetime NULL,
    GesperrtDurchBenutzerId int NULL,
    GesperrtGrund nvarchar(max) NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE GefaehrdungsZeile (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GefaehrdungsbeurteilungId int NOT NULL,
    Arbeitsbereich nvarchar(255) NULL,
    Arbeitsumgebung nvarchar(255) NULL,
    Teilbereich nvarchar(255) NULL,
    Risiko nvarchar(50) NULL,
    RisikoBewertungsmethodeCode int NULL,
    Gefaehrdung nvarchar(max) NULL,
    GefaehrdungTEXT nvarchar(max) NULL,
    Schutzmassnahmen nvarchar(max) NULL,
    SchutzmassnahmenTEXT nvarchar(max) NULL,
    Infotexte nvarchar(max) NULL,
    InfotexteTEXT nvarchar(max) NULL,
    MassnahmeWer int NULL,
    MassnahmeWann datetime NULL,
    MassnahmeWie bit NULL,
    WirksamkeitWer int NULL,
    WirksamkeitWann datetime NULL,
    WirksamkeitWie bit NULL,
    WirksamkeitRisiko nvarchar(50) NULL,
    IstBasiszeile bit NULL,
    IstAusgeblendet bit NULL,
    MarkierungCode int NULL,
    Kommentar nvarchar(max) NULL,
    Notiz nvarchar(max) NULL,
    BearbeitungsstatusCode int NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE GefaehrdungsBild (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GefaehrdungszeileId int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    Hinweise nvarchar(max) NULL,
    Pfad nvarchar(max) NULL,
    BildAusrichtung int NULL
)
GO

CREATE TABLE GefaehrdungsDokument (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GefaehrdungszeileId int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    Hinweise nvarchar(max) NULL,
    Pfad nvarchar(max) NULL
)
GO

CREATE TABLE LesezeichenTyp (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    BenutzerId int NOT NULL,
    FarbeARGB int NOT NULL,
    Bezeichnung nvarchar(255) NULL,
    IstVorgabe bit NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE GefaehrdungsZeileLesezeichen (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GefaehrdungsZeileId int NOT NULL,
    LesezeichenTypId int NOT NULL,
    BenutzerId int NOT NULL,
    LoginAm datetime NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE Katalog (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Uuid uniqueidentifier NOT NULL,
    KatalogTypCode int NOT NULL DEFAULT 0,
    BrancheCode int NULL,
    KatalogThema nvarchar(255) NOT NULL DEFAULT '',
    Bezeichnung nvarchar(255) NULL,
    AktivStatusCode int NOT NULL DEFAULT 0,
    GesperrtAm datetime NULL,
    GesperrtDurchBenutzerId int NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE KatalogVersion (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    KatalogId int NOT NULL,
    Uuid uniqueidentifier NOT NULL,
    VersionsNummer nvarchar(50) NULL,
    Bezeichnung nvarchar(255) NULL,
    Kommentar nvarchar(max) NULL,
    BearbeitungsstatusCode int NULL,
    AktivStatusCode int NOT NULL DEFAULT 0,
    KatalogZeilenSortierung nvarchar(max) NULL,
    GesperrtAm datetime NULL,
    GesperrtDurchBenutzerId int NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO

CREATE TABLE KatalogZeile (
    Id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    KatalogVersionId int NOT NULL,
    Uuid uniqueidentifier NOT NULL,
    Arbeitsbereich nvarchar(255) NULL,
    Arbeitsumgebung nvarchar(255) NULL,
    Teilbereich nvarchar(255) NULL,
    Gefaehrdung nvarchar(max) NULL,
    GefaehrdungTEXT nvarchar(max) NULL,
    Schutzmassnahmen nvarchar(max) NULL,
    SchutzmassnahmenTEXT nvarchar(max) NULL,
    Infotexte nvarchar(max) NULL,
    InfotexteTEXT nvarchar(max) NULL,
    MarkierungCode int NULL,
    Kommentar nvarchar(max) NULL,
    ErstelltAm datetime NULL,
    ErstelltDurchBenutzerId int NULL,
    GeaendertAm datetime NULL,
    GeaendertDurchBenutzerId int NULL
)
GO
