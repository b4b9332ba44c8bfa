' Builds, as one string, a SQL Server script that creates a full database schema. The schema has
' tables for profiles, patients, care records, pharmacy stock, billing, planning and
' configuration, plus views that aggregate them, default constraints, a few seed rows and designer
' metadata. The single function puts the given name into a USE statement, appends the fixed script
' and returns it without running it. Each view is created after the tables and views it reads, and
' each CREATE VIEW is preceded by GO, because a view must be the first statement of its batch. GO
' is a batch separator for client tools and is not T-SQL, so whatever runs this text has to split
' it on the GO lines and execute the pieces in order.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports MySqlConnector
Partial Module PublicVar


    ''' <summary>
    ''' TableName has no declared type and is turned into text with CStr. Despite its name, it only
    ''' ends up as the database name in the leading USE statement. No CREATE statement checks
    ''' whether its object already exists. Running the script against a database that already holds
    ''' these tables or views therefore makes those batches fail, and any batch that does succeed,
    ''' such as the seed inserts, adds its rows again.
    ''' </summary>
    Function ScriptBDD(TableName) As String
        ' Replace doubles every closing bracket so the whole name stays inside one bracketed
        ' identifier; for example, a]b becomes USE [a]]b]. Everything after it is one Visual Basic
        ' multi-line literal, where each doubled quote becomes a single quote in the result, as in
        ' the designer property values. Among the views, HistoMed computes partm as ListSoin.per
        ' times vers divided by 100 in integer arithmetic. With per at its default of 30 and vers
        ' of 1000, that gives 300; when no ListSoin row matches the left join, partm is NULL.
        Dim a = "USE [" & Replace(CStr(TableName), "]", "]]") & "]
            GO
            /****** Object:  Table [dbo].[Profils]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Profils](
	            [Num] [int] IDENTITY(1,1) NOT NULL,
	            [Nom] [varchar](50) NULL,
	            [type] [int] NULL,
	            [mdp] [varchar](20) NULL,
	            [rdvapp] [varchar](20) NULL,
	            [active] [int] NULL,
	            [typename] [varchar](50) NULL,
	            [voip] [varchar](10) NULL,
	            [telpro] [varchar](10) NULL,
	            [telperso] [varchar](10) NULL,
	            [app] [varchar](10) NULL,
	            [connect] [int] NULL
                ) ON [PRIMARY]
                GO
                Insert into Profils (nom,type,mdp,active) VALUES ('ADMIN',1,'123',1)
                GO
                /****** Object:  View [dbo].[ListMed]    Script Date: 01/06/2025 23:19:53 ******/
                SET ANSI_NULLS ON
                GO
                SET QUOTED_IDENTIFIER ON
                GO
                CREATE VIEW [dbo].[ListMed]
                AS
                SELECT        Nom
                FROM            dbo.Profils
                WHERE        (type = 2)
                GO
                /****** Object:  View [dbo].[ListAgent]    Script Date: 01/06/2025 23:19:53 ******/
                SET ANSI_NULLS ON
                GO
                SET QUOTED_IDENTIFIER ON
                GO
                CREATE VIEW [dbo].[ListAgent]
                AS
                SELECT        Nom
                FROM            dbo.Profils
                WHERE        (type = 3)
                GO
                /****** Object:  Table [dbo].[Soins]    Script Date: 01/06/2025 23:19:53 ******/
                SET ANSI_NULLS ON
                GO
                SET QUOTED_IDENTIFIER ON
                GO
                CREATE TABLE [dbo].[Soins](
	            [num] [int] IDENTITY(2,1) NOT NULL,
	            [codep] [int] NOT NULL,
	            [dates] [date] NOT NULL,
	            [typess] [varchar](50) NOT NULL,
	            [trt] [varchar](400) NULL,
	            [step] [varchar](1000) NULL,
	            [dent] [varchar](100) NULL,
	            [ec1] [varchar](5000) NULL,
	            [ec2] [varchar](5000) NULL,
	            [ec3] [varchar](5000) NULL,
	            [ec4] [varchar](5000) NULL,
	            [ec5] [varchar](1000) NULL,
	            [autres] [varchar](2000) NULL,
	            [cout] [int] NULL,
	            [vers] [int] NULL,
	            [hvers] [time](7) NULL,
	            [agent] [varchar](20) NULL,
	            [med] [varchar](100) NULL,
	            [modif] [varchar](200) NULL,
	            [motif] [varchar](200) NULL,
	            [partm] [numeric](18, 0) NULL,
	            [num0] [int] NULL,
	            [oldnum] [int] NULL,
	            [del] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  View [dbo].[CoutVersReste]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[CoutVersReste]
            AS
            SELECT        num0, MAX(cout) AS Total, SUM(vers) AS TotalVers, MAX(cout) - SUM(vers) AS Reste, codep
            FROM            dbo.Soins
            WHERE        (del = 0)
            GROUP BY num0, codep
            GO
            /****** Object:  View [dbo].[SaldePat]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[SaldePat]
            AS
            SELECT        dbo.Soins.codep, SUM(dbo.CoutVersReste.Reste) AS Totelrest
            FROM            dbo.CoutVersReste INNER JOIN
                                     dbo.Soins ON dbo.CoutVersReste.num0 = dbo.Soins.num
            GROUP BY dbo.Soins.codep
            GO
            /****** Object:  View [dbo].[UpdateODF]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[UpdateODF]
            AS
            SELECT        dbo.Soins.num, dbo.Soins.codep, MIN(Soins_1.num) AS NewNum0
            FROM            dbo.Soins INNER JOIN
                                     dbo.Soins AS Soins_1 ON dbo.Soins.codep = Soins_1.codep AND dbo.Soins.trt = Soins_1.trt
            WHERE        (dbo.Soins.typess = 'ODF')
            GROUP BY dbo.Soins.num, dbo.Soins.codep
            GO
            /****** Object:  View [dbo].[UpdateSoins]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[UpdateSoins]
            AS
            SELECT        dbo.Soins.codep, dbo.Soins.num0, MIN(Soins_1.num) AS NewNum0
            FROM            dbo.Soins INNER JOIN
                                     dbo.Soins AS Soins_1 ON dbo.Soins.num0 = Soins_1.num0
            WHERE        (dbo.Soins.typess = 'Soin')
            GROUP BY dbo.Soins.num, dbo.Soins.codep, dbo.Soins.num0
            GO
            /****** Object:  Table [dbo].[ListSoin]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[ListSoin](
	            [Num] [int] IDENTITY(1,1) NOT NULL,
	            [soin] [varchar](150) NULL,
	            [types] [int] NULL,
	            [color] [int] NULL,
	            [per] [int] NULL,
	            [crd] [int] NULL,
	            [tarif0] [int] NULL,
	            [tarif1] [int] NULL,
	            [tarif2] [int] NULL,
	            [tarif3] [int] NULL,
	            [tarif4] [int] NULL,
	            [tarif5] [int] NULL,
	            [tarif6] [int] NULL,
	            [tarif7] [int] NULL,
	            [tarif8] [int] NULL,
	            [tarif9] [int] NULL,
	            [tarif10] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Patient]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Patient](
	            [code] [int] IDENTITY(2,1) NOT NULL,
	            [dateeng] [date] NOT NULL,
	            [patient] [varchar](150) NULL,
	            [ddn] [date] NULL,
	            [sexe] [nchar](1) NULL,
	            [adr] [varchar](200) NULL,
	            [tel] [varchar](250) NULL,
	            [mail] [varchar](230) NULL,
	            [fonct] [varchar](150) NULL,
	            [med] [varchar](200) NULL,
	            [groupe] [varchar](100) NULL,
	            [adrpar] [varchar](30) NULL,
	            [notes] [varchar](300) NULL,
	            [motcts] [varchar](100) NULL,
	            [percnt] [varchar](100) NULL,
	            [npercnt] [varchar](100) NULL,
	            [SS] [int] NULL,
	            [flag] [int] NULL,
	            [codeOld] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  View [dbo].[HistoMed]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[HistoMed]
            AS
            SELECT        dbo.Soins.num, dbo.Soins.dates, dbo.Patient.patient, Soins_1.trt AS soin, dbo.Soins.med, dbo.Soins.cout, dbo.Soins.vers, dbo.ListSoin.per * dbo.Soins.vers / 100 AS partm
            FROM            dbo.Soins INNER JOIN
                                     dbo.Patient ON dbo.Soins.codep = dbo.Patient.code INNER JOIN
                                     dbo.Soins AS Soins_1 ON dbo.Soins.num0 = Soins_1.num LEFT OUTER JOIN
                                     dbo.ListSoin ON Soins_1.trt = dbo.ListSoin.soin AND dbo.Soins.typess = dbo.ListSoin.types
            GO
            /****** Object:  View [dbo].[UpdatePrt]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[UpdatePrt]
            AS
            SELECT        dbo.Soins.num, dbo.Soins.codep, MIN(Soins_1.num) AS NewNum0
            FROM            dbo.Soins INNER JOIN
                                     dbo.Soins AS Soins_1 ON dbo.Soins.codep = Soins_1.codep AND dbo.Soins.trt = Soins_1.trt
            WHERE        (dbo.Soins.typess = 'Prothèse')
            GROUP BY dbo.Soins.num, dbo.Soins.codep
            GO
            /****** Object:  Table [dbo].[AchatPH]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[AchatPH](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [numachat] [int] NULL,
	            [datea] [date] NULL,
	            [numartph] [int] NULL,
	            [qte] [int] NULL,
	            [pu] [decimal](10, 2) NULL,
	            [fourni] [varchar](50) NULL,
	            [bc] [varchar](50) NULL,
	            [bl] [varchar](50) NULL,
	            [fact] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  View [dbo].[AchatQteArt]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[AchatQteArt]
            AS
            SELECT        numartph, SUM(qte) AS QTEA
            FROM            dbo.AchatPH
            GROUP BY numartph
            GO
            /****** Object:  Table [dbo].[DistPH]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[DistPH](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [bon] [int] NULL,
	            [dated] [date] NULL,
	            [benif] [varchar](150) NULL,
	            [numartph] [int] NULL,
	            [qte] [int] NULL,
	            [pu] [decimal](18, 2) NULL,
	            [agent] [varchar](50) NULL,
	            [serv] [varchar](50) NULL,
	            [init] [int] NULL,
	            [ar] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  View [dbo].[DistQteArt]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[DistQteArt]
            AS
            SELECT        numartph, SUM(qte) AS QTED
            FROM            dbo.DistPH
            GROUP BY numartph
            GO
            /****** Object:  Table [dbo].[ArticlePH]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[ArticlePH](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [ref] [varchar](20) NULL,
	            [barcode] [varchar](20) NULL,
	            [art] [varchar](100) NULL,
	            [famille] [varchar](50) NULL,
	            [stock] [int] NOT NULL,
	            [stocka] [int] NULL,
	            [pu] [decimal](10, 2) NOT NULL,
	            [fourn] [varchar](100) NULL,
	            [upd] [date] NULL,
	            [autre] [varchar](200) NULL,
	            [pv] [int] NULL,
	            [dper] [varchar](10) NULL,
	            [nlot] [varchar](50) NULL,
	            [stock1] [int] NULL,
	            [stock2] [int] NULL,
	            [stock3] [int] NULL,
	            [stock4] [int] NULL,
	            [stock5] [int] NULL,
	            [stock6] [int] NULL,
	            [stock7] [int] NULL,
	            [stock8] [int] NULL,
	            [stock9] [int] NULL,
	            [stock10] [int] NULL,
	            [tva] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  View [dbo].[UpdateStock]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[UpdateStock]
            AS
            SELECT        dbo.ArticlePH.num, ISNULL(dbo.AchatQteArt.QTEA, 0) - ISNULL(dbo.DistQteArt.QTED, 0) AS DiffQTE
            FROM            dbo.ArticlePH LEFT OUTER JOIN
                                     dbo.DistQteArt ON dbo.ArticlePH.num = dbo.DistQteArt.numartph LEFT OUTER JOIN
                                     dbo.AchatQteArt ON dbo.ArticlePH.num = dbo.AchatQteArt.numartph
            GO
            /****** Object:  View [dbo].[GetODFNum0]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[GetODFNum0]
            AS
            SELECT        MIN(num) AS NumStart, codep, trt
            FROM            dbo.Soins
            WHERE        (typess = '3')
            GROUP BY codep, trt
            GO
            /****** Object:  View [dbo].[GetPrtNum0]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE VIEW [dbo].[GetPrtNum0]
            AS
            SELECT        codep, trt, typess, MIN(num) AS FirstNum
            FROM            dbo.Soins
            WHERE        (typess = '1')
            GROUP BY codep, trt, typess
            GO
            /****** Object:  Table [dbo].[Action]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Action](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [idate] [date] NULL,
	            [type] [varchar](50) NULL,
	            [action] [text] NULL,
	            [agent] [varchar](50) NULL
            ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Article]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Article](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [ref] [varchar](20) NULL,
	            [barcode] [varchar](20) NULL,
	            [art] [varchar](100) NULL,
	            [famille] [varchar](50) NULL,
	            [stock] [int] NOT NULL,
	            [stocka] [int] NULL,
	            [cout] [decimal](10, 2) NOT NULL,
	            [fourn] [varchar](100) NULL,
	            [upd] [date] NULL,
	            [autre] [varchar](200) NULL,
	            [tva] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[ArticlePHS]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[ArticlePHS](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [numartph] [int] NOT NULL,
	            [nlot] [varchar](50) NULL,
	            [datep] [date] NULL,
	            [qte] [int] NULL,
	            [obs] [varchar](150) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Attente]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Attente](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [pat] [varchar](50) NULL,
	            [rdv] [varchar](150) NULL,
	            [med] [varchar](50) NULL,
	            [hin] [datetime] NULL,
	            [inrdv] [varchar](10) NULL,
	            [obs] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[BonVers]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[BonVers](
	            [patient] [varchar](50) NULL,
	            [soin] [varchar](100) NULL,
	            [tarif] [varchar](50) NULL,
	            [vers] [varchar](50) NULL,
	            [rest] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Caisse]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Caisse](
	            [patient] [varchar](50) NULL,
	            [soin] [varchar](100) NULL,
	            [vers] [int] NULL,
	            [med] [varchar](50) NULL,
	            [agent] [varchar](50) NULL,
	            [hvers] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Charge]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Charge](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [datec] [date] NULL,
	            [charge] [varchar](200) NULL,
	            [type] [varchar](100) NULL,
	            [benif] [varchar](50) NULL,
	            [cout] [int] NULL,
	            [obs] [varchar](300) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Config]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Config](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [cfg1] [varchar](50) NULL,
	            [cfg2] [varchar](250) NULL,
	            [cfg3] [varchar](50) NULL,
	            [cfg4] [varchar](50) NULL,
	            [cfg5] [varchar](50) NULL,
	            [cfg6] [varchar](50) NULL,
	            [cfg7] [varchar](50) NULL,
	            [cfg8] [varchar](50) NULL,
	            [cfg9] [varchar](50) NULL,
	            [cfg10] [varchar](50) NULL,
	            [cfg11] [varchar](50) NULL,
	            [cfg12] [varchar](50) NULL,
	            [cfg13] [varchar](50) NULL,
	            [cfg14] [varchar](50) NULL,
	            [cfg15] [varchar](50) NULL,
	            [cfg16] [varchar](50) NULL,
	            [cfg17] [varchar](50) NULL,
	            [cfg18] [varchar](50) NULL,
	            [cfg19] [varchar](50) NULL,
	            [cfg20] [varchar](50) NULL,
	            [cfg21] [varchar](50) NULL,
	            [cfg22] [varchar](150) NULL,
	            [cfg23] [varchar](150) NULL,
	            [cfg24] [varchar](150) NULL,
	            [cfg25] [varchar](150) NULL,
                [cfg26] [varchar](150) NULL,
	            [cfg27] [varchar](150) NULL,
   	            [cfg28] [varchar](150) NULL
            ) ON [PRIMARY]
            GO
            INSERT INTO Config (
                [cfg1], [cfg2], [cfg3], [cfg4], [cfg5],
                [cfg6], [cfg7], [cfg8], [cfg9], [cfg10],
                [cfg11], [cfg12], [cfg13], [cfg14], [cfg15],
                [cfg16], [cfg17], [cfg18], [cfg19], [cfg20],
                [cfg21], [cfg22], [cfg23], [cfg24], [cfg25],
                [cfg26], [cfg27], [cfg28]
            ) VALUES (
                'CABINET DENTAIRE', 
                'DOCTEUR', 
                '', 
                'Model 1', 
                1,   -- True
                0,   -- False
                1,   -- True
                0,   -- False
                1,   -- True
                1,   -- True
                1,   -- True
                1,   -- True
                0,   -- False
                0,   -- False
                0,   -- False
                0,   -- False
                '080725',
                NULL, NULL, NULL, NULL,
                NULL, NULL, NULL, NULL,
                NULL, NULL, NULL
            );
            GO
            /****** Object:  Table [dbo].[Consults]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Consults](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [ntrt] [int] NOT NULL,
	            [codep] [int] NOT NULL,
	            [datetrt] [date] NULL,
	            [dent] [text] NULL,
	            [soin] [varchar](100) NULL,
	            [step] [text] NULL,
	            [notes] [text] NULL,
	            [tarifttl] [int] NULL,
	            [vers] [int] NULL,
	            [rest] [int] NULL,
	            [stat] [int] NULL,
	            [prt] [int] NULL,
	            [codeprt] [int] NULL,
	            [nsuit] [int] NULL,
	            [med] [text] NULL,
	            [agent] [text] NULL
            ) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Conv]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Conv](
	            [ST1] [varchar](50) NULL,
	            [ST2] [varchar](50) NULL,
	            [ST3] [varchar](50) NULL,
	            [ST4] [varchar](50) NULL,
	            [ST5] [varchar](50) NULL,
	            [ST6] [varchar](50) NULL,
	            [ST7] [varchar](50) NULL,
	            [ST8] [varchar](50) NULL,
	            [ST9] [varchar](50) NULL,
	            [ST10] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Dents]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Dents](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [d11] [varchar](2) NULL,
	            [d12] [varchar](2) NULL,
	            [d13] [varchar](2) NULL,
	            [d14] [varchar](2) NULL,
	            [d15] [varchar](2) NULL,
	            [d16] [varchar](2) NULL,
	            [d17] [varchar](2) NULL,
	            [d18] [varchar](2) NULL,
	            [d21] [varchar](2) NULL,
	            [d22] [varchar](2) NULL,
	            [d23] [varchar](2) NULL,
	            [d24] [varchar](2) NULL,
	            [d25] [varchar](2) NULL,
	            [d26] [varchar](2) NULL,
	            [d27] [varchar](2) NULL,
	            [d28] [varchar](2) NULL,
	            [d31] [varchar](2) NULL,
	            [d32] [varchar](2) NULL,
	            [d33] [varchar](2) NULL,
	            [d34] [varchar](2) NULL,
	            [d35] [varchar](2) NULL,
	            [d36] [varchar](2) NULL,
	            [d37] [varchar](2) NULL,
	            [d38] [varchar](2) NULL,
	            [d41] [varchar](2) NULL,
	            [d42] [varchar](2) NULL,
	            [d43] [varchar](2) NULL,
	            [d44] [varchar](2) NULL,
	            [d45] [varchar](2) NULL,
	            [d46] [varchar](2) NULL,
	            [d47] [varchar](2) NULL,
	            [d48] [varchar](2) NULL,
	            [c11] [varchar](2) NULL,
	            [c12] [varchar](2) NULL,
	            [c13] [varchar](2) NULL,
	            [c14] [varchar](2) NULL,
	            [c15] [varchar](2) NULL,
	            [c16] [varchar](2) NULL,
	            [c17] [varchar](2) NULL,
	            [c18] [varchar](2) NULL,
	            [c21] [varchar](2) NULL,
	            [c22] [varchar](2) NULL,
	            [c23] [varchar](2) NULL,
	            [c24] [varchar](2) NULL,
	            [c25] [varchar](2) NULL,
	            [c26] [varchar](2) NULL,
	            [c27] [varchar](2) NULL,
	            [c28] [varchar](2) NULL,
	            [c31] [varchar](2) NULL,
	            [c32] [varchar](2) NULL,
	            [c33] [varchar](2) NULL,
	            [c34] [varchar](2) NULL,
	            [c35] [varchar](2) NULL,
	            [c36] [varchar](2) NULL,
	            [c37] [varchar](2) NULL,
	            [c38] [varchar](2) NULL,
	            [c41] [varchar](2) NULL,
	            [c42] [varchar](2) NULL,
	            [c43] [varchar](2) NULL,
	            [c44] [varchar](2) NULL,
	            [c45] [varchar](2) NULL,
	            [c46] [varchar](2) NULL,
	            [c47] [varchar](2) NULL,
	            [c48] [varchar](2) NULL,
	            [r11] [varchar](2) NULL,
	            [r12] [varchar](2) NULL,
	            [r13] [varchar](2) NULL,
	            [r14] [varchar](2) NULL,
	            [r15] [varchar](2) NULL,
	            [r16] [varchar](2) NULL,
	            [r17] [varchar](2) NULL,
	            [r18] [varchar](2) NULL,
	            [r21] [varchar](2) NULL,
	            [r22] [varchar](2) NULL,
	            [r23] [varchar](2) NULL,
	            [r24] [varchar](2) NULL,
	            [r25] [varchar](2) NULL,
	            [r26] [varchar](2) NULL,
	            [r27] [varchar](2) NULL,
	            [r28] [varchar](2) NULL,
	            [r31] [varchar](2) NULL,
	            [r32] [varchar](2) NULL,
	            [r33] [varchar](2) NULL,
	            [r34] [varchar](2) NULL,
	            [r35] [varchar](2) NULL,
	            [r36] [varchar](2) NULL,
	            [r37] [varchar](2) NULL,
	            [r38] [varchar](2) NULL,
	            [r41] [varchar](2) NULL,
	            [r42] [varchar](2) NULL,
	            [r43] [varchar](2) NULL,
	            [r44] [varchar](2) NULL,
	            [r45] [varchar](2) NULL,
	            [r46] [varchar](2) NULL,
	            [r47] [varchar](2) NULL,
	            [r48] [varchar](2) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[DentsDiag]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[DentsDiag](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [d11] [varchar](2) NULL,
	            [d12] [varchar](2) NULL,
	            [d13] [varchar](2) NULL,
	            [d14] [varchar](2) NULL,
	            [d15] [varchar](2) NULL,
	            [d16] [varchar](2) NULL,
	            [d17] [varchar](2) NULL,
	            [d18] [varchar](2) NULL,
	            [d21] [varchar](2) NULL,
	            [d22] [varchar](2) NULL,
	            [d23] [varchar](2) NULL,
	            [d24] [varchar](2) NULL,
	            [d25] [varchar](2) NULL,
	            [d26] [varchar](2) NULL,
	            [d27] [varchar](2) NULL,
	            [d28] [varchar](2) NULL,
	            [d31] [varchar](2) NULL,
	            [d32] [varchar](2) NULL,
	            [d33] [varchar](2) NULL,
	            [d34] [varchar](2) NULL,
	            [d35] [varchar](2) NULL,
	            [d36] [varchar](2) NULL,
	            [d37] [varchar](2) NULL,
	            [d38] [varchar](2) NULL,
	            [d41] [varchar](2) NULL,
	            [d42] [varchar](2) NULL,
	            [d43] [varchar](2) NULL,
	            [d44] [varchar](2) NULL,
	            [d45] [varchar](2) NULL,
	            [d46] [varchar](2) NULL,
	            [d47] [varchar](2) NULL,
	            [d48] [varchar](2) NULL,
	            [c11] [varchar](2) NULL,
	            [c12] [varchar](2) NULL,
	            [c13] [varchar](2) NULL,
	            [c14] [varchar](2) NULL,
	            [c15] [varchar](2) NULL,
	            [c16] [varchar](2) NULL,
	            [c17] [varchar](2) NULL,
	            [c18] [varchar](2) NULL,
	            [c21] [varchar](2) NULL,
	            [c22] [varchar](2) NULL,
	            [c23] [varchar](2) NULL,
	            [c24] [varchar](2) NULL,
	            [c25] [varchar](2) NULL,
	            [c26] [varchar](2) NULL,
	            [c27] [varchar](2) NULL,
	            [c28] [varchar](2) NULL,
	            [c31] [varchar](2) NULL,
	            [c32] [varchar](2) NULL,
	            [c33] [varchar](2) NULL,
	            [c34] [varchar](2) NULL,
	            [c35] [varchar](2) NULL,
	            [c36] [varchar](2) NULL,
	            [c37] [varchar](2) NULL,
	            [c38] [varchar](2) NULL,
	            [c41] [varchar](2) NULL,
	            [c42] [varchar](2) NULL,
	            [c43] [varchar](2) NULL,
	            [c44] [varchar](2) NULL,
	            [c45] [varchar](2) NULL,
	            [c46] [varchar](2) NULL,
	            [c47] [varchar](2) NULL,
	            [c48] [varchar](2) NULL,
	            [r11] [varchar](2) NULL,
	            [r12] [varchar](2) NULL,
	            [r13] [varchar](2) NULL,
	            [r14] [varchar](2) NULL,
	            [r15] [varchar](2) NULL,
	            [r16] [varchar](2) NULL,
	            [r17] [varchar](2) NULL,
	            [r18] [varchar](2) NULL,
	            [r21] [varchar](2) NULL,
	            [r22] [varchar](2) NULL,
	            [r23] [varchar](2) NULL,
	            [r24] [varchar](2) NULL,
	            [r25] [varchar](2) NULL,
	            [r26] [varchar](2) NULL,
	            [r27] [varchar](2) NULL,
	            [r28] [varchar](2) NULL,
	            [r31] [varchar](2) NULL,
	            [r32] [varchar](2) NULL,
	            [r33] [varchar](2) NULL,
	            [r34] [varchar](2) NULL,
	            [r35] [varchar](2) NULL,
	            [r36] [varchar](2) NULL,
	            [r37] [varchar](2) NULL,
	            [r38] [varchar](2) NULL,
	            [r41] [varchar](2) NULL,
	            [r42] [varchar](2) NULL,
	            [r43] [varchar](2) NULL,
	            [r44] [varchar](2) NULL,
	            [r45] [varchar](2) NULL,
	            [r46] [varchar](2) NULL,
	            [r47] [varchar](2) NULL,
	            [r48] [varchar](2) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[devis]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[devis](
	            [Num] [int] IDENTITY(1,1) NOT NULL,
	            [CodeP] [int] NOT NULL,
	            [Soin] [nchar](50) NULL,
	            [Tarif] [int] NULL,
	            [Qte] [int] NULL,
	            [remise] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Diag]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Diag](
	            [codeP] [int] NOT NULL,
	            [motcst] [nchar](500) NULL,
	            [exam] [nchar](500) NULL,
	            [antmed] [nchar](500) NULL,
	            [autre] [nchar](500) NULL,
	            [F1] [bit] NULL,
	            [F2] [bit] NULL,
	            [F3] [bit] NULL,
	            [F4] [bit] NULL,
	            [F5] [bit] NULL,
	            [F6] [bit] NULL,
	            [F7] [bit] NULL,
	            [F8] [bit] NULL,
	            [F9] [bit] NULL,
	            [F10] [bit] NULL,
	            [F11] [bit] NULL,
	            [F12] [bit] NULL,
	            [F13] [bit] NULL,
	            [F14] [bit] NULL,
	            [F15] [bit] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Dist]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Dist](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [bon] [int] NULL,
	            [dated] [date] NULL,
	            [benif] [varchar](50) NULL,
	            [numartph] [varchar](200) NULL,
	            [qte] [int] NULL,
	            [pu] [decimal](18, 2) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[DistPHS]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[DistPHS](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [numdist] [int] NOT NULL,
	            [numartph] [int] NOT NULL,
	            [nlot] [nvarchar](50) NULL,
	            [datep] [date] NULL,
	            [qte] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Fact]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Fact](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [numf] [int] NULL,
	            [yearf] [int] NULL,
	            [datef] [date] NULL,
	            [codep] [int] NULL,
	            [ttc] [decimal](18, 2) NULL,
	            [factnum] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Fournis]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Fournis](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [nom] [varchar](50) NULL,
	            [cat] [varchar](50) NULL,
	            [adr] [varchar](100) NULL,
	            [tel] [varchar](50) NULL,
	            [mail] [varchar](50) NULL,
	            [rc] [varchar](50) NULL,
	            [nis] [varchar](50) NULL,
	            [nif] [varchar](50) NULL,
	            [ai] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[GynAcd]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[GynAcd](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [acd1] [varchar](100) NULL,
	            [acd2] [varchar](100) NULL,
	            [acd3] [varchar](100) NULL,
	            [acd4] [varchar](100) NULL,
	            [acd5] [varchar](100) NULL,
	            [acd6] [varchar](100) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[GynInfoGrs]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[GynInfoGrs](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [ddrn] [date] NULL,
	            [ddrc] [date] NULL,
	            [nbrmb] [int] NULL,
	            [cycle] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[GynRecapGs]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[GynRecapGs](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [datea] [varchar](50) NULL,
	            [typea] [varchar](50) NULL,
	            [terme] [varchar](50) NULL,
	            [sexe] [varchar](50) NULL,
	            [vivant] [varchar](50) NULL,
	            [pato] [varchar](50) NULL,
	            [autre] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[InventairePH]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[InventairePH](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [art] [varchar](150) NULL,
	            [famille] [varchar](150) NULL,
	            [qte] [numeric](18, 2) NULL,
	            [inv] [numeric](18, 2) NULL,
	            [dif] [numeric](18, 2) NULL,
	            [obs] [varchar](550) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Labo]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Labo](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [proth] [varchar](50) NULL,
	            [adresse] [varchar](50) NULL,
	            [mail] [varchar](50) NULL,
	            [tel] [varbinary](50) NULL,
	            [codeapp] [varbinary](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[ListMois]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[ListMois](
	            [Num] [int] NULL,
	            [Mois] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Log]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Log](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [userlog] [varchar](50) NULL,
	            [datelog] [date] NULL,
	            [pc] [varchar](50) NULL,
	            [vers] [nchar](10) NULL,
	            [timelog] [time](7) NOT NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[MedAcd]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[MedAcd](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [acd1] [varchar](5000) NULL,
	            [acd2] [varchar](5000) NULL,
	            [acd3] [varchar](5000) NULL,
	            [acd4] [varchar](5000) NULL,
	            [acd5] [varchar](5000) NULL,
	            [acd6] [varchar](5000) NULL,
	            [acd7] [varchar](5000) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Medocs]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Medocs](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [neng] [varchar](50) NULL,
	            [code] [varchar](50) NULL,
	            [dci] [varchar](200) NULL,
	            [medoc] [varchar](150) NULL,
	            [forme] [varchar](150) NULL,
	            [dosage] [varchar](300) NULL,
	            [cond] [varchar](500) NULL,
	            [rest] [varchar](500) NULL,
	            [obs] [varchar](100) NULL,
	            [labo] [varchar](100) NULL,
	            [pays] [varchar](100) NULL,
	            [type] [varchar](100) NULL,
	            [statut] [varchar](100) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[oldmedoc]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[oldmedoc](
	            [meoc] [varchar](150) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Ordo]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Ordo](
	            [num] [nchar](10) NULL,
	            [medoc] [varchar](50) NULL,
	            [pos] [nchar](20) NULL,
	            [dur] [nchar](20) NULL,
	            [type] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[OrdoPat]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[OrdoPat](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [numordo] [varchar](10) NULL,
	            [dateordo] [date] NULL,
	            [codep] [int] NULL,
	            [med] [varchar](100) NULL,
	            [dospos] [varchar](100) NULL,
	            [dur] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Pharma]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Pharma](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [ref] [varchar](20) NULL,
	            [barcode] [int] NULL,
	            [art] [varchar](100) NULL,
	            [famille] [varchar](50) NULL,
	            [stock] [int] NOT NULL,
	            [stocka] [int] NULL,
	            [cout] [int] NULL,
	            [fourn] [varchar](50) NULL,
	            [upd] [date] NULL,
	            [dper] [date] NOT NULL,
	            [nlot] [varchar](50) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Planning]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Planning](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [patient] [varchar](50) NOT NULL,
	            [rdv] [varchar](200) NULL,
	            [drdv] [date] NOT NULL,
	            [hrdv] [time](7) NULL,
	            [nd] [int] NULL,
	            [nh] [int] NULL,
	            [type] [int] NULL,
	            [agent] [varchar](50) NULL,
	            [obs] [varchar](100) NULL,
	            [med] [varchar](50) NULL,
	            [dr] [int] NULL,
	            [cfrm] [int] NULL,
	            [ns] [int] NOT NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[PlanningAtt]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[PlanningAtt](
	            [num] [int] NULL,
	            [codep] [int] NULL,
	            [pat] [varchar](100) NULL,
	            [daterdv] [date] NULL,
	            [med] [varchar](50) NULL,
	            [obs] [varchar](100) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[PlanningOP]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[PlanningOP](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [nrdv] [int] NULL,
	            [s1] [varchar](1000) NULL,
	            [s2] [varchar](1000) NULL,
	            [s3] [varchar](1000) NULL,
	            [s4] [varchar](1000) NULL,
	            [dt] [date] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[PlanningOP1]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[PlanningOP1](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [codep] [int] NULL,
	            [patient] [varchar](100) NOT NULL,
	            [rdv] [varchar](100) NULL,
	            [drdv] [date] NOT NULL,
	            [hrdv] [varchar](50) NULL,
	            [nd] [int] NULL,
	            [nh] [int] NULL,
	            [type] [int] NULL,
	            [agent] [varchar](50) NULL,
	            [obs] [varchar](100) NULL,
	            [med] [varchar](50) NULL,
	            [dr] [int] NULL,
	            [cfrm] [int] NULL,
	            [bloc] [varchar](100) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[PlanTrt]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[PlanTrt](
	            [num] [int] NULL,
	            [codep] [int] NULL,
	            [dent] [varchar](50) NULL,
	            [trt] [varchar](200) NULL,
	            [cout] [int] NULL,
	            [obs] [varchar](500) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[Requête]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[Requête](
	            [code] [nvarchar](255) NULL,
	            [dateENG] [nvarchar](255) NULL,
	            [nom] [nvarchar](255) NULL,
	            [prn] [nvarchar](255) NULL,
	            [ddn] [nvarchar](255) NULL,
	            [adr] [nvarchar](255) NULL,
	            [fonct] [nvarchar](255) NULL,
	            [tel] [nvarchar](255) NULL,
	            [Mail] [nvarchar](255) NULL,
	            [autre] [nvarchar](255) NULL,
	            [MED] [nvarchar](255) NULL,
	            [sex] [nvarchar](255) NULL,
	            [groupe] [nvarchar](255) NULL,
	            [AdrPar] [nvarchar](250) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[StatDent]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[StatDent](
	            [codep] [int] NULL,
	            [d11] [nchar](4) NULL,
	            [d12] [nchar](4) NULL,
	            [d13] [nchar](4) NULL,
	            [d14] [nchar](4) NULL,
	            [d15] [nchar](4) NULL,
	            [d16] [nchar](4) NULL,
	            [d17] [nchar](4) NULL,
	            [d18] [nchar](4) NULL,
	            [d21] [nchar](4) NULL,
	            [d22] [nchar](4) NULL,
	            [d23] [nchar](4) NULL,
	            [d24] [nchar](4) NULL,
	            [d25] [nchar](4) NULL,
	            [d26] [nchar](4) NULL,
	            [d27] [nchar](4) NULL,
	            [d28] [nchar](4) NULL,
	            [d31] [nchar](4) NULL,
	            [d32] [nchar](4) NULL,
	            [d33] [nchar](4) NULL,
	            [d34] [nchar](4) NULL,
	            [d35] [nchar](4) NULL,
	            [d36] [nchar](4) NULL,
	            [d37] [nchar](4) NULL,
	            [d38] [nchar](4) NULL,
	            [d41] [nchar](4) NULL,
	            [d42] [nchar](4) NULL,
	            [d43] [nchar](4) NULL,
	            [d44] [nchar](4) NULL,
	            [d45] [nchar](4) NULL,
	            [d46] [nchar](4) NULL,
	            [d47] [nchar](4) NULL,
	            [d48] [nchar](4) NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[SuivPrt]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[SuivPrt](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [nprt] [int] NULL,
	            [proth] [varchar](100) NULL,
	            [tarif] [int] NULL,
	            [vers] [int] NULL,
	            [stat] [varchar](50) NULL,
	            [notes] [varchar](200) NULL,
	            [teint] [nchar](20) NULL,
	            [datep] [date] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[TypeSoin]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[TypeSoin](
	            [codesoin] [int] NULL,
	            [typesoin] [nchar](10) NULL
            ) ON [PRIMARY]
            GO
            INSERT INTO TypeSoin (codesoin, typesoin)
            VALUES 
            (0, 'Soin'),
            (1, 'PROTHESE'),
            (2, 'CHIRURGIE'),
            (3, 'ODF'),
            (4, 'RADIOLOGIE'),
            (5, 'EXTRA')
            GO
            /****** Object:  Table [dbo].[UpdateODFT]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[UpdateODFT](
	            [num0] [int] NULL,
	            [codep] [int] NULL,
	            [newnum0] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[UpdateSoinsT]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[UpdateSoinsT](
	            [codep] [int] NULL,
	            [num0] [int] NULL,
	            [newnum0] [int] NULL
            ) ON [PRIMARY]
            GO
            /****** Object:  Table [dbo].[UserLog]    Script Date: 01/06/2025 23:19:53 ******/
            SET ANSI_NULLS ON
            GO
            SET QUOTED_IDENTIFIER ON
            GO
            CREATE TABLE [dbo].[UserLog](
	            [num] [int] IDENTITY(1,1) NOT NULL,
	            [userlog] [varchar](50) NULL,
	            [datelog] [date] NULL,
	            [timelog] [time](7) NOT NULL,
	            [pc] [varchar](50) NULL,
	            [vers] [nchar](10) NULL
            ) ON [PRIMARY]
            GO
            ALTER TABLE [dbo].[Article] ADD  CONSTRAINT [DF_Article1_stock]  DEFAULT ((0)) FOR [stock]
            GO
            ALTER TABLE [dbo].[Article] ADD  CONSTRAINT [DF_Article1_stocka]  DEFAULT ((0)) FOR [stocka]
            GO
            ALTER TABLE [dbo].[Article] ADD  CONSTRAINT [DF_Article1_cout]  DEFAULT ((0)) FOR [cout]
            GO
            ALTER TABLE [dbo].[Article] ADD  CONSTRAINT [DF_Article_tva]  DEFAULT ((0)) FOR [tva]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock]  DEFAULT ((0)) FOR [stock]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stocka]  DEFAULT ((0)) FOR [stocka]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_cout]  DEFAULT ((0)) FOR [pu]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_pv]  DEFAULT ((0)) FOR [pv]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock1]  DEFAULT ((0)) FOR [stock1]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock2]  DEFAULT ((0)) FOR [stock2]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock3]  DEFAULT ((0)) FOR [stock3]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock4]  DEFAULT ((0)) FOR [stock4]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock5]  DEFAULT ((0)) FOR [stock5]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock6]  DEFAULT ((0)) FOR [stock6]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock7]  DEFAULT ((0)) FOR [stock7]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock9]  DEFAULT ((0)) FOR [stock9]
            GO
            ALTER TABLE [dbo].[ArticlePH] ADD  CONSTRAINT [DF_ArticlePH_stock10]  DEFAULT ((0)) FOR [stock10]
            GO
            ALTER TABLE [dbo].[ArticlePHS] ADD  CONSTRAINT [DF_ArticlePHS_qte]  DEFAULT ((0)) FOR [qte]
            GO
            ALTER TABLE [dbo].[Charge] ADD  CONSTRAINT [DF_Charge_cout]  DEFAULT ((0)) FOR [cout]
            GO
            ALTER TABLE [dbo].[Consults] ADD  CONSTRAINT [DF_Consult_tarifttl]  DEFAULT ((0)) FOR [tarifttl]
            GO
            ALTER TABLE [dbo].[Consults] ADD  CONSTRAINT [DF_Consult_vers]  DEFAULT ((0)) FOR [vers]
            GO
            ALTER TABLE [dbo].[Consults] ADD  CONSTRAINT [DF_Consult_stat]  DEFAULT ((0)) FOR [stat]
            GO
            ALTER TABLE [dbo].[Consults] ADD  CONSTRAINT [DF_Consult_prt]  DEFAULT ((0)) FOR [prt]
            GO
            ALTER TABLE [dbo].[Consults] ADD  CONSTRAINT [DF_Consult_codeprt]  DEFAULT ((0)) FOR [codeprt]
            GO
            ALTER TABLE [dbo].[devis] ADD  CONSTRAINT [DF_devis_Tarif]  DEFAULT ((0)) FOR [Tarif]
            GO
            ALTER TABLE [dbo].[devis] ADD  CONSTRAINT [DF_devis_Qte]  DEFAULT ((0)) FOR [Qte]
            GO
            ALTER TABLE [dbo].[devis] ADD  CONSTRAINT [DF_devis_remise]  DEFAULT ((0)) FOR [remise]
            GO
            ALTER TABLE [dbo].[DistPH] ADD  CONSTRAINT [DF_DistPH_init]  DEFAULT ((0)) FOR [init]
            GO
            ALTER TABLE [dbo].[DistPHS] ADD  CONSTRAINT [DF_DistPHS_qte]  DEFAULT ((0)) FOR [qte]
            GO
            ALTER TABLE [dbo].[ListSoin] ADD  CONSTRAINT [DF_Soin2_per]  DEFAULT ((30)) FOR [per]
            GO
            ALTER TABLE [dbo].[ListSoin] ADD  CONSTRAINT [DF_Soin2_crd]  DEFAULT ((1)) FOR [crd]
            GO
            ALTER TABLE [dbo].[Ordo] ADD  CONSTRAINT [DF_Ordo_type]  DEFAULT ((0)) FOR [type]
            GO
            ALTER TABLE [dbo].[Pharma] ADD  CONSTRAINT [DF_pharma_stock]  DEFAULT ((0)) FOR [stock]
            GO
            ALTER TABLE [dbo].[Pharma] ADD  CONSTRAINT [DF_pharma_stocka]  DEFAULT ((0)) FOR [stocka]
            GO
            ALTER TABLE [dbo].[Pharma] ADD  CONSTRAINT [DF_pharma_cout]  DEFAULT ((0)) FOR [cout]
            GO
            ALTER TABLE [dbo].[Planning] ADD  CONSTRAINT [DF_Planning_type]  DEFAULT ((0)) FOR [type]
            GO
            ALTER TABLE [dbo].[Planning] ADD  CONSTRAINT [DF_Planning_dr]  DEFAULT ((0)) FOR [dr]
            GO
            ALTER TABLE [dbo].[Planning] ADD  CONSTRAINT [DF_Planning_cfrm]  DEFAULT ((0)) FOR [cfrm]
            GO
            ALTER TABLE [dbo].[Planning] ADD  CONSTRAINT [DF__Planning__ns__4AC307E8]  DEFAULT ((1)) FOR [ns]
            GO
            ALTER TABLE [dbo].[PlanningOP1] ADD  CONSTRAINT [DF_PlanningOP_type]  DEFAULT ((0)) FOR [type]
            GO
            ALTER TABLE [dbo].[PlanningOP1] ADD  CONSTRAINT [DF_PlanningOP_dr]  DEFAULT ((0)) FOR [dr]
            GO
            ALTER TABLE [dbo].[PlanningOP1] ADD  CONSTRAINT [DF_PlanningOP_cfrm]  DEFAULT ((0)) FOR [cfrm]
            GO
            ALTER TABLE [dbo].[Profils] ADD  CONSTRAINT [DF_Profils_active]  DEFAULT ((1)) FOR [active]
            GO
            ALTER TABLE [dbo].[Soins] ADD  CONSTRAINT [DF_traitements_cout]  DEFAULT ((0)) FOR [cout]
            GO
            ALTER TABLE [dbo].[Soins] ADD  CONSTRAINT [DF_traitements_vers]  DEFAULT ((0)) FOR [vers]
            GO
            ALTER TABLE [dbo].[Soins] ADD  CONSTRAINT [DF_Soins_partm]  DEFAULT ((0)) FOR [partm]
            GO
            ALTER TABLE [dbo].[Soins] ADD  CONSTRAINT [DF_Soins_oldnum]  DEFAULT ((0)) FOR [oldnum]
            GO
            ALTER TABLE [dbo].[Soins] ADD  CONSTRAINT [DF_Soins_del]  DEFAULT ((0)) FOR [del]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d11]  DEFAULT ((0)) FOR [d11]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d12]  DEFAULT ((0)) FOR [d12]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d13]  DEFAULT ((0)) FOR [d13]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d14]  DEFAULT ((0)) FOR [d14]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d15]  DEFAULT ((0)) FOR [d15]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d16]  DEFAULT ((0)) FOR [d16]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d17]  DEFAULT ((0)) FOR [d17]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d18]  DEFAULT ((0)) FOR [d18]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d21]  DEFAULT ((0)) FOR [d21]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d22]  DEFAULT ((0)) FOR [d22]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d23]  DEFAULT ((0)) FOR [d23]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d24]  DEFAULT ((0)) FOR [d24]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d25]  DEFAULT ((0)) FOR [d25]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d26]  DEFAULT ((0)) FOR [d26]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d27]  DEFAULT ((0)) FOR [d27]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d28]  DEFAULT ((0)) FOR [d28]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d31]  DEFAULT ((0)) FOR [d31]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d32]  DEFAULT ((0)) FOR [d32]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d33]  DEFAULT ((0)) FOR [d33]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d34]  DEFAULT ((0)) FOR [d34]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d35]  DEFAULT ((0)) FOR [d35]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d36]  DEFAULT ((0)) FOR [d36]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d37]  DEFAULT ((0)) FOR [d37]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d38]  DEFAULT ((0)) FOR [d38]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d42]  DEFAULT ((0)) FOR [d42]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d43]  DEFAULT ((0)) FOR [d43]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d44]  DEFAULT ((0)) FOR [d44]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d45]  DEFAULT ((0)) FOR [d45]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d46]  DEFAULT ((0)) FOR [d46]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d47]  DEFAULT ((0)) FOR [d47]
            GO
            ALTER TABLE [dbo].[StatDent] ADD  CONSTRAINT [DF_StatDent_d48]  DEFAULT ((0)) FOR [d48]
            GO
            ALTER TABLE [dbo].[SuivPrt] ADD  CONSTRAINT [DF_SuivPrt_tarif]  DEFAULT ((0)) FOR [tarif]
            GO
            ALTER TABLE [dbo].[SuivPrt] ADD  CONSTRAINT [DF_SuivPrt_vers]  DEFAULT ((0)) FOR [vers]
            GO
            ALTER LOGIN sa ENABLE; ALTER LOGIN sa WITH PASSWORD = 'SA_PASSWORD_PLACEHOLDER'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""AchatPH""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'AchatQteArt'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'AchatQteArt'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
                  Begin ColumnWidths = 9
                     Width = 284
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'CoutVersReste'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'CoutVersReste'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""DistPH""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
                  Begin ColumnWidths = 9
                     Width = 284
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'DistQteArt'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'DistQteArt'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'GetODFNum0'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'GetODFNum0'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 210
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'GetPrtNum0'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'GetPrtNum0'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 246
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""Patient""
                        Begin Extent = 
                           Top = 6
                           Left = 284
                           Bottom = 136
                           Right = 492
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""Soins_1""
                        Begin Extent = 
                           Top = 6
                           Left = 530
                           Bottom = 136
                           Right = 738
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""ListSoin""
                        Begin Extent = 
                           Top = 6
                           Left = 776
                           Bottom = 136
                           Right = 984
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
                  Begin ColumnWidths = 9
                     Width = 284
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 11
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'HistoMed'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane2', @value=N'
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'HistoMed'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=2 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'HistoMed'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Profils""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 246
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 11
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'ListAgent'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'ListAgent'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Profils""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 246
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
                  Begin ColumnWidths = 9
                     Width = 284
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 11
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'ListMed'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'ListMed'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""CoutVersReste""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 219
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 300
                           Bottom = 220
                           Right = 524
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'SaldePat'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'SaldePat'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""Soins_1""
                        Begin Extent = 
                           Top = 6
                           Left = 300
                           Bottom = 136
                           Right = 524
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdateODF'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdateODF'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""Soins_1""
                        Begin Extent = 
                           Top = 6
                           Left = 300
                           Bottom = 136
                           Right = 524
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdatePrt'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdatePrt'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""Soins""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 322
                           Right = 262
                        End
                        DisplayFlags = 280
                        TopColumn = 8
                     End
                     Begin Table = ""Soins_1""
                        Begin Extent = 
                           Top = 6
                           Left = 300
                           Bottom = 283
                           Right = 524
                        End
                        DisplayFlags = 280
                        TopColumn = 11
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 12
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdateSoins'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdateSoins'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPane1', @value=N'[0E232FF0-B466-11cf-A24F-00AA00A3EFFF, 1.00]
            Begin DesignProperties = 
               Begin PaneConfigurations = 
                  Begin PaneConfiguration = 0
                     NumPanes = 4
                     Configuration = ""(H (1[40] 4[20] 2[20] 3) )""
                  End
                  Begin PaneConfiguration = 1
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 4 [25] 3))""
                  End
                  Begin PaneConfiguration = 2
                     NumPanes = 3
                     Configuration = ""(H (1 [50] 2 [25] 3))""
                  End
                  Begin PaneConfiguration = 3
                     NumPanes = 3
                     Configuration = ""(H (4 [30] 2 [40] 3))""
                  End
                  Begin PaneConfiguration = 4
                     NumPanes = 2
                     Configuration = ""(H (1 [56] 3))""
                  End
                  Begin PaneConfiguration = 5
                     NumPanes = 2
                     Configuration = ""(H (2 [66] 3))""
                  End
                  Begin PaneConfiguration = 6
                     NumPanes = 2
                     Configuration = ""(H (4 [50] 3))""
                  End
                  Begin PaneConfiguration = 7
                     NumPanes = 1
                     Configuration = ""(V (3))""
                  End
                  Begin PaneConfiguration = 8
                     NumPanes = 3
                     Configuration = ""(H (1[56] 4[18] 2) )""
                  End
                  Begin PaneConfiguration = 9
                     NumPanes = 2
                     Configuration = ""(H (1 [75] 4))""
                  End
                  Begin PaneConfiguration = 10
                     NumPanes = 2
                     Configuration = ""(H (1[66] 2) )""
                  End
                  Begin PaneConfiguration = 11
                     NumPanes = 2
                     Configuration = ""(H (4 [60] 2))""
                  End
                  Begin PaneConfiguration = 12
                     NumPanes = 1
                     Configuration = ""(H (1) )""
                  End
                  Begin PaneConfiguration = 13
                     NumPanes = 1
                     Configuration = ""(V (4))""
                  End
                  Begin PaneConfiguration = 14
                     NumPanes = 1
                     Configuration = ""(V (2))""
                  End
                  ActivePaneConfig = 0
               End
               Begin DiagramPane = 
                  Begin Origin = 
                     Top = 0
                     Left = 0
                  End
                  Begin Tables = 
                     Begin Table = ""ArticlePH""
                        Begin Extent = 
                           Top = 6
                           Left = 38
                           Bottom = 136
                           Right = 246
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""DistQteArt""
                        Begin Extent = 
                           Top = 89
                           Left = 324
                           Bottom = 185
                           Right = 532
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                     Begin Table = ""AchatQteArt""
                        Begin Extent = 
                           Top = 6
                           Left = 530
                           Bottom = 102
                           Right = 738
                        End
                        DisplayFlags = 280
                        TopColumn = 0
                     End
                  End
               End
               Begin SQLPane = 
               End
               Begin DataPane = 
                  Begin ParameterDefaults = """"
                  End
                  Begin ColumnWidths = 9
                     Width = 284
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                     Width = 1500
                  End
               End
               Begin CriteriaPane = 
                  Begin ColumnWidths = 11
                     Column = 1440
                     Alias = 900
                     Table = 1170
                     Output = 720
                     Append = 1400
                     NewValue = 1170
                     SortType = 1350
                     SortOrder = 1410
                     GroupBy = 1350
                     Filter = 1350
                     Or = 1350
                     Or = 1350
                     Or = 1350
                  End
               End
            End
            ' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdateStock'
            GO
            EXEC sys.sp_addextendedproperty @name=N'MS_DiagramPaneCount', @value=1 , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'VIEW',@level1name=N'UpdateStock'
            GO"
        ' The text is returned only; executing it and handling failures is left to the caller.
        ' Derived figures come from the views it defines. CoutVersReste groups non-deleted Soins
        ' rows by num0 and codep and takes MAX(cout) minus SUM(vers): costs of 1000 with payments
        ' of 300 and 200 give Total 1000, TotalVers 500 and Reste 500. UpdateStock subtracts
        ' distributed quantity from purchased quantity per article, with ISNULL turning a missing
        ' side into 0. So 10 bought and 4 distributed gives 6, and 10 bought with none distributed
        ' gives 10.
        Return a
    End Function
End Module
