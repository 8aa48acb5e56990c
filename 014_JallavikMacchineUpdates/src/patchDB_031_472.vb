' Migrates the dbo.norPericolo hazard table in a SQL Server database as patch 31, a patch class
' built on absPatchSQL. RunFix first reads the table schema and uses its column count to decide
' whether to run the UPD000031.SQL script. If that step succeeds, it runs a fixed series of UPDATE
' commands. These set default Stato and GruppoTematico values, retype listed predefined hazards
' from 'PER' to 'PES' or 'PEV', and clear SYS. Progress is reported through ItemCount and
' ItemCurrent, and every outcome, error included, is written to the global logger under "Autofix".
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Core.Log

''' <summary>
''' The attribute repeats the patch number 31 and product code "CEMR02" that the ID and Prodotto
''' properties also return, so a change to one should be made to both.
''' </summary>
<AutoFixAttribute(31, "Versione 4.7.2 - Raccolte di pericoli", False, "CEMR02", "4.7.4", True)>
Public Class patchDB_031_472
    Inherits absPatchSQL

#Region "Attributi privati"

#End Region

#Region "Proprieta"

    ''' <summary>
    ''' Short title of the patch, reused as the first line of DS.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Raccolte di pericoli"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            ' Composed from CI plus Environment.NewLine-separated bullet lines, so renaming the
            ' title also changes the first line of the description.
            Return $"{CI}{Environment.NewLine}ID: 31; AN: 2084{Environment.NewLine}- Aggiunte colonne 'Stato' e 'GUID_norPericoloMaster' alla tabella norPericolo. {Environment.NewLine}- Valorizzazione della colonna 'GruppoTematico' e 'Stato' per i pericoli presenti. {Environment.NewLine}- Azzeramento del flag 'SYS' per i pericoli di sistema. {Environment.NewLine}- Variazione del campo 'Tipo' per alcuni pericoli predefiniti. "
        End Get
    End Property


    ''' <summary>
    ''' Same number as the first attribute argument and the class name.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 31
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    ''' <summary>
    ''' Constant False for this patch, matching the False third argument of the attribute.
    ''' </summary>
    Public Overrides ReadOnly Property IsCompatible As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps a component index to one version byte: 1 gives 4, 2 gives 7, and any other index,
    ''' including 0 or 3, gives 2. Reading indices 1, 2 and 3 therefore yields 4.7.2.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 7
                Case Else
                    Return 2
            End Select
        End Get
    End Property

#End Region

#Region "Costruttore"

#End Region

#Region "Funzioni private"

#End Region

#Region "Funzioni Pubbliche"

    ''' <summary>
    ''' Returns True only when the schema step either runs its script successfully or is skipped,
    ''' and every later UPDATE completes without throwing. Any exception ends the run with False.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean

        ' Stays False if the script reports failure, so in that case none of the data updates run.
        Dim ret As Boolean = False

        Try

            Dim objDs As New Data.DataSet
            ' Left at 0 when the schema read throws or returns no table, which sends control into
            ' the script branch below.
            Dim intCount As Integer = 0

            ' Eight progress steps in total. ItemCurrent moves from 0 to 8 as each group of
            ' updates finishes, so adding or removing a step means changing this total as well.
            ItemCount = 8
            ItemCurrent = 0

            Try

                ' recupero della struttura della tabella
                Using sda As New SqlClient.SqlDataAdapter(" SELECT * FROM dbo.norPericolo ", MyBase.ConnectionString)
                    ' FillSchema with SchemaType.Source loads only column metadata, without rows,
                    ' so Tables(0).Columns.Count is the current number of columns in norPericolo.
                    sda.FillSchema(objDs, Data.SchemaType.Source)
                End Using

                ' Guards against an empty DataSet so that Tables(0) is never read when no schema
                ' came back.
                If objDs.Tables.Count > 0 Then
                    intCount = objDs.Tables(0).Columns.Count
                End If

            Catch pippo As Exception

                ' A schema failure is logged at Info severity and not rethrown. RunFix carries on
                ' with intCount = 0, which means the script is attempted.
                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, pippo)

            End Try

            ' The column count decides whether the structural script is needed. For example, 19
            ' columns runs UPD000031.SQL, while 20 or more treats the table as already migrated
            ' and skips the script.
            If (intCount < 20) Then
                ret = RunScript("UPD000031.SQL")
            Else

                ' On the skip path the method only logs and sets ret to True, so the data updates
                ' below still run against an already-migrated table.
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La colonna 'Stato' nella tabella 'norCartello' risulta essere gia' presente nel database")

                ret = True

            End If

            ' Each UPDATE below only changes rows still in their old state (Stato null,
            ' GruppoTematico null, Tipo 'PER', SYS 1), so running the block again changes no row a
            ' previous run already fixed.
            If ret Then

                Me.ItemCurrent = 1

                ' Collection name given to Italian or unlocalised hazards. The English name below
                ' is used for Localizzazione 'EN'.
                Dim raccoltaGenerale As String = "Generale"
                Dim generalCollection As String = "General"

                ' One parameterised statement serves all four retype steps. It changes only rows
                ' whose Tipo is still 'PER' and whose GUID appears in @List, after that list is
                ' split on @Separator by dbo.F_Split and each Value is cast to uniqueidentifier.
                ' GUIDs in the list that match no row are simply not updated.
                Dim commandsQuery As String = "UPDATE norPericolo SET Tipo = @tipoParam WHERE Tipo = 'PER' AND GUID IN (SELECT CAST (Value AS uniqueidentifier) FROM dbo.F_Split (@List, @Separator) )"
                ' Semicolon-separated GUIDs of the Italian hazards that get Tipo 'PES'. The
                ' separator must match the "@Separator" value passed with the list.
                Dim guidItPesList As String = "7FF63D1F-2AC3-46ED-8B59-6C0F24820769;9D28D25C-453F-4955-B46A-102AE6BA3F96;5CE6CAE5-B154-4F18-9DDC-DBF19E3CA8AD;28F3D3D2-B0F8-4E70-A972-C318F9329E22;D09C5A94-1F59-453F-80A9-0435D8221BFD;0D3E8314-3064-4662-ADBF-6FC405798AB2;C525B2CC-F63C-4AA0-A833-A570EDC12AC4;AE276C10-FC5E-4352-97BD-F58DF6D2C1ED;2151AA2D-E190-4739-BB2C-5CF6D75EA4E0;0E28802C-3437-42DD-ACAE-95D04C9FCAAA;B4266861-04BB-4581-8D62-4B584B1BAC75;42F086D5-A5A9-47DC-8FCC-38EAAAE5849C;E42C0A18-32BA-4FDC-A9C4-E9E48D42E916;54E9B1DB-A7E8-48E7-82C6-3153493A040F;B8926CAC-043A-4AEA-A9BB-D2B0BAF3EB0A;AB597831-E789-4E78-8BAD-39493F346186;6A925429-71CB-4F3A-BC18-75A17809CC22;E3B3D633-9604-4FA1-8831-C1FF27D5D4FD;FE2167F2-EBAC-4E4F-A5B8-BA1FE0737806;7A47C10C-833E-43D0-A260-1F49A4C98F09;E9D2C547-6A4D-4E63-82C1-39E97B3487D4;A4CA1510-101E-4536-92D7-85011BE409A1;2FB5A0AB-0A19-4C7F-8CD2-FA39BFF53E7C;0D5147F8-F30A-4378-87F3-43BE818625FA;C6A1CEA6-CFF1-49D2-AD03-A5AE1F6468FD;2BB1323C-E205-42A9-91E7-ECC6AB61D0B1;7AD81E42-B342-48C2-9BE4-27CAB0D693E5;1DFE5B70-687E-4336-92A3-C410687CFBA5;7A9170D9-8871-4CF6-AFFB-1A06D1D9328A;31E79D2C-5ABF-4E5A-BA4E-C04954C187FB;8942B585-1FAD-44AD-9EFE-D2E77FEF790F;50141795-0D5D-40CE-96CF-1D05E7135598;A2BFA9FF-2251-4106-A8AB-C382AD7C0232;ABCD8586-5AF0-48FC-8F3B-94D6CCA6770A;FBF27972-2093-48C1-B41A-7F6A1A95F782;068D05E9-C183-4E7D-B345-D44BC590CAF6;C78FC51D-4FF2-46ED-8576-A4576FDFE557;61A5E26F-7607-4AAB-B6B2-2FC24E86DA5C;B75810C2-0BBE-48CC-B198-5D9005881180;1F4BE034-11C9-4BCC-BE45-67C7178CFC6E;B5519132-3CFA-4124-AD7C-E20301506674;3643DA5A-9953-488D-B268-3293A4EBC04C;39BF28F1-B1B4-428D-AB77-CD471000BD56;98BE25D1-4A4E-4B29-A6C8-E2E9AC6FE338;770DA27A-897F-48BE-A472-644968256187;065DAE6F-CAAD-491D-B7A8-D00741AB38D1;B10633E0-A8C3-4560-A0EF-6E101AD74043;D756B8FE-7F65-4931-A5CF-497A8A20E65A;DEE2DD32-BA2D-4321-8E70-23FF749B3741;EC5B912E-6548-44EE-813C-94CD61F6035E;3783A18A-4937-4EE9-8DC0-C29A7F8A1F06;31684BB9-D2A3-4D7F-AEB5-9AD2976790F4;B616A89C-5008-4DBC-AC17-636E12F7CC7A;6E409DFD-085D-41D7-AEEF-8ABDB2323FFF;67886147-6464-4ABA-A035-385666941FD7;36B8C337-DFC1-4ED2-99C2-02FC7E226C5B;D0B1374F-95F5-405B-8F59-637F0995DD8C;D7E29F30-F40D-4186-B494-115903CF724F;2F9CDF17-BAED-455C-8793-1DDB93F49288"
                ' Semicolon-separated GUIDs of the English hazards that get Tipo 'PES'.
                Dim guidEnPesList As String = "348C7F94-8A38-49C9-8767-20F4AC637986;A5848928-7BBA-4804-844A-3A485FC18BE8;8E9823A8-75CD-4BD2-B907-D6EB193E7256;CB045687-7166-4E15-B1F6-FD95BFC90AD9;2CAD8655-76E7-4B2C-962B-B60A177B1D81;7804839D-06C5-43C6-B247-D5E51AA86B7F;13A67D33-F06E-4782-8B5D-98E5B4FBD50E;52FD90A8-9FFC-4EBF-831D-DE586949009E;1F78B9B1-52A1-4AF9-88E9-7F1287141C7B;C17FC706-C03E-469F-8CFF-3D8E976FDB1E;F8B52BC9-7A21-4D61-9FF3-FD9CD1E1A26E;B01191A9-ADF2-43C3-A259-74725BF7AF2E;A929124C-C5B9-4792-88E1-F0B5686111BF;93294130-5508-4F67-BFCB-B6583134A68D;3040BC50-125A-408B-8EB2-4C118CEF86B7;A7F57677-CEFF-4033-90ED-448849A0259C;47498BF0-4BF6-4DBC-97EB-F80E16A7034A;84559921-8323-4502-9E5C-B2F25C149315;52A4FBFE-FC8E-44A5-A1FC-B4851599D55F;F48AF54F-4CFF-4708-8318-484D41F6E01C;E3AE5A5B-A9AC-4FDE-BB4D-00056DB760FC;774F1D35-81E7-457A-9297-E8A010B26A66;2FC80FAC-BBB5-4382-AC1F-2F27994111CA;9D35EC4D-8641-4D43-B8BA-4AC5BD94960B;77A6C47E-1005-46CC-85AC-4C07EFEC6485;8CE1AEC3-68C1-4D2B-846D-E9601E780A5B;1054FDBA-F326-4565-965D-A5D55C5FD6B6;475CAE36-31A0-4222-A24C-DDCFB00CE10B;05CDCD7F-4523-450D-8693-97E17B5E14E0;89CCD377-3411-44EC-9EBA-C8A434C16403;E3468CB4-5CD3-466B-B6D6-57E8DAFCDFAE;FE066C41-B803-4CA2-81DD-08929A877E0E;BA0924CE-6CAF-435C-9E90-D6884CEF5CFD;1B93AB40-EBEE-4B9A-BCA3-1AD3E467B03D;8C8C457F-AAA4-4F7C-AD11-95C0F298CA88;9DC92185-7451-40E0-B199-944781A0DAFF;E036AB23-1DC1-4282-8DA0-D5D8DDCA5E89;988431F0-C8D3-4216-80DA-8BF3F46FB964;BD5EC58B-300B-424E-934C-DAE3220665B8;E0B6A0B5-D9BD-4E22-A045-B4A4B34E3FC0;697B54D9-8DA6-43F6-BB5E-4F5183AEF280;D40399DE-F6EA-4AF5-9AC2-362D4A0D52BC;1270036C-3B55-4089-B8D4-F89EE7F9707A;0D0B5375-41F9-4712-A618-E9B8B945AFAD;12D06AB3-7D15-4C87-AB9B-91D9B716C5B9;C9C0CD0C-91D6-4D52-9BA0-ADEF6F96452F;0BC47757-2137-4872-8E10-0099F768AAEB;9E7DA3F6-B983-4011-8CA8-E08035C0BB4E;315C82FF-2967-4E65-8F16-7DFE195B8315;939457C1-102E-4F37-8BD4-BCC795248586;CF9E155C-C102-4C24-8EF1-824B866F2867;22F61AF1-337E-43A0-AD11-08E2133E10C1;1A28CE58-4F4D-4580-A347-354CB09857A4;2D0ACB38-C2FA-4966-A4DC-CADC3617AAF1;67083CB1-8DE6-4721-931C-91A1CBFE769F;F9C9B629-40CF-4E37-9D6B-A98C1FC92442;165987B4-6AA8-4B3B-B89F-1ED7DC7E6405;46F5120A-171F-4DCB-8C60-76C6B37447D1;55E9FCCB-5FE3-419E-8E14-9DC2FDF20B36"

                ' Semicolon-separated GUIDs of the Italian hazards that get Tipo 'PEV'.
                Dim guidItEvList As String = "BFEBBBB3-C9F8-45A9-B493-285F0A6E1B66;C0755A8D-BB77-48D0-AD25-9D6AC91AB646;05E384AA-5205-4DF6-A605-6B6B1D37648D;799AD07A-D8FF-4560-826B-3574E955A282;532A47E9-475E-47C9-AA29-9B309803684F;29272B8A-E7E6-4EDE-A842-24E375AFF663;65A5D297-5DF2-423A-B34C-8B71B3F19463;B5C5E380-2142-440B-BEF9-468443F95B4E;ECA316EC-B030-467C-8F3F-090A2BFA1EBE;5FB7D637-C5C1-4EDC-97A7-DD13C91AFF45;49087844-4FFD-49DC-A811-E466B2FC5244;9B675E3B-92D7-4584-856E-A8C141DFE1EF;57803BD0-750C-47A5-BF95-4AF0E4D66130;9653F285-7395-4256-8120-B7138CFC63E4;38B66287-02B9-4C27-8DE6-FDBF1209E737;A44E2DEE-062B-475E-9BC4-9813F8BA1FD5;99E35B9A-C5BA-40D3-B1F0-164A8A603057;C7ED4A49-6C0C-4333-BA4F-C009621FE738;139CDC3E-4EE3-469D-9AC5-68A0077244DB;47ED7182-CD91-4B37-9E6D-0B876E43DCC8;10118670-25D9-4E95-B8D1-DCC0F33DA431;7655FA0C-E79D-4A3F-B7D6-54A6D7B47652;DAA2E408-B778-49CF-BC45-DF6C3AB6CF76;E4EFEF87-CBA3-47BE-8CE1-23D039B46315;A46EF9C4-7268-4C1E-AD4E-865ADD5AFC22;FB591DB1-1BE8-4D9B-84E9-9EA8F59FB8F6;FCFEDA72-7031-41A8-A637-F19CD22011EA;B5689D87-8FC3-41A5-91CB-5AEB34458435;AB3D0647-9EDB-4323-80D5-265886CA0F87;E58A3D4F-5078-4762-948E-659EECBEDD98;B5B934BB-0062-4ADF-9BF1-DC8EEA4AC1CC;4BB36E40-433D-4BD7-997A-2FB9B24D2CFA;6117E52C-9D55-43FD-940E-582CA9E4C39F;82086D9A-D2C7-49EE-918A-4862E1082B75;EBA3BE4D-6D07-4621-8128-FE46BEBD4DCB;B4EA2046-2AF6-4806-BA12-B247D299FBA2;CB27F2D9-6CFC-49CA-A464-353F6314F0FF;4E979FB5-132F-4CAF-88F8-1BECE31FB0B2;009A4613-96AD-4EA6-986B-BC815E9F25EC;914A0A5E-47E9-4D1F-B5CE-99E0EBAB8E7B;26C2DB78-D489-4F2F-A23C-2257D33F1F88;BE56B695-D448-4902-94BB-C6E921A54BCC;B81D88CE-7146-42E9-B949-D967E8CDEFEC;6B77A7C6-6521-4662-8CE3-B2774F5C5379;F0FBF383-BFBA-4F33-A0EB-4DA19759E894;26E396B1-D97D-4728-AACF-CD04C2E8A481;508CE769-9ED3-4ED2-AEC3-E6DFB404EFB1;739493D6-0B8E-4420-9A43-7FE894B6AFA8;36FBAD62-579C-4E80-8E47-D7B564B6D176;534A4C97-C4BF-4D5B-849B-69220B08EB2C;E107B459-3B9A-4CF5-ADE0-7F9783289636;8A85DEA9-9598-427D-900E-C3214D5CD65E;D65DFB78-F2D5-4E12-85C8-11B83DDF28BD;7AC0D01E-9FAA-43C3-AAD0-350FD483D3BD;992781CC-BC2E-4836-A8FE-3E7B1F695421;22E1C9B7-C4F6-42B4-886C-1D0AD135A654;F400D55F-33E5-45C3-B5C8-6E8609433678;1F213352-EC1A-43C2-B543-9D222E95F80C;3F5F2DEE-C8E6-4CF8-BDB8-9071F16E1442;2EBF632A-F84A-475C-AA3A-67CE6DB4491B;4DAB17D8-BD37-4A6E-A8D8-CC523958E2CC;2D0493DF-B3BB-431A-AC4A-B7753A68061D;201E13FB-A200-4D0E-BC4B-031B604C5BA3;FCCD7B55-263E-4679-A7A8-6C0297AF51D6;4B04479E-D283-4E6E-97A6-F93DA1A4A0AC;79F036B8-3B11-4BAB-A933-13547E420D76;A7639EAC-138B-4D18-B17B-99415198865F;ED706A51-92DD-4F0A-B39B-64EC49F86441;DD46CA6D-89E7-4878-9994-0D311682F708;EDA38D69-DF02-46A2-B2DD-335ECE6DB3E4;F6281A2A-4028-409C-A50E-CD4B74C5D427;486590C2-CF72-4A21-AF47-17278BEB2ED1"
                ' Semicolon-separated GUIDs of the English hazards that get Tipo 'PEV'.
                Dim guidEnEVList As String = "A1709874-FCD8-4C5F-9AE6-336086CE91E6;94726E64-F475-4BBE-8333-D326D8B83FE7;86307320-2315-4B05-A61D-76FE73334478;6C9AF053-4DA6-4558-8833-2B083888E8E5;9668274D-D924-4284-B17B-A7B3F98BA32F;20D19747-BFBA-45E7-855E-D50A7BCA6D0D;F05EEB41-B545-4B5C-BFD2-B88FF957D5DB;B1A338F5-A045-479D-BB0C-6A42D9284477;4BBC82A5-F450-416B-A717-2D7CBA1AEA42;0F437414-866E-44EA-9BCB-6056D61E3E29;983A4973-DFE5-4EE6-BA8D-12C80AA73A90;F41811CE-3741-45D3-A3A9-CA62983782F0;6B073FC5-C06B-4915-BEB6-B593B62E4C82;D796D8DD-BA79-481E-9D20-253EE13D1A21;76FD09D1-FEDB-47F4-885B-52FF06ADBA9F;A9B3A3EC-21F5-4A99-BFAA-284DE838BFCA;6F35C997-4D55-49B7-B53D-F2C5BF950959;F1B18CC1-11F5-42D1-AEA2-6BABA083F26C;0E6E285D-586D-48A6-AA17-D088B682A4DB;F4D7C7EB-A680-43A4-8FA8-08573643DE6E;B94D6E1D-863C-41DB-A768-70B5F931688B;B7E6711E-31A5-4FDB-AF8B-CFD7119C3FEB;8BB0D887-9AAB-4379-AB0F-8FC0C6DC1FC5;C3CA3317-D394-4C83-B50A-52B87ADD4700;125602C2-740A-4488-9002-253B26FD4E96;EC0BA3BA-CBBF-4626-A00C-F2CD700A0B92;0B67321C-C056-494D-9D45-FAD003F0D930;6647B23C-6BD9-495D-A577-63ED79C4504D;7AEB98F1-6198-42D1-978E-C129B6EEEF16;8566F55F-6612-4AF7-A56F-6DE829D9AAE7;7E5C3431-B9AA-42F9-9DE3-93B298C52E56;D718368B-137F-416E-A732-EAAE20B9FB04;5CA5A6CE-AA5A-4B72-9DDC-3E5E2F607455;40AF4CF8-666A-4126-AD83-E5F734B15C77;263B9523-05E0-43CC-B1E6-4C3DCF5F23A7;EF9851FE-9706-48AA-9916-54BE818E537E;27F85080-9E73-4C6B-BDFD-4693251C49D6;9D098C09-F171-49FB-B6B6-A729899E5A4E;6A5D1586-22E5-437F-B151-1D57A10013B4;8F7C7126-67E5-4847-BCE6-5A242B712E7E;3ECE3094-0AE1-481A-9629-4802F9075214;6D35E031-1343-4826-88E4-1E702377463A;9026C74D-AEB8-4705-9956-2C5D3B79B103;8A7AD7B5-439A-44E1-BF44-3387041E6470;C8D37616-0DDF-4D7D-8D86-0EE8DFD22EEF;480B0A43-A571-4D76-AEC5-D5E034F029DC;CB460B2A-CCD6-4578-9110-4A359936662B;E3F9D210-6B3D-4AAE-B4DB-3520156ED8E6;3BAAFE3C-06C9-4133-A05B-91D71109B341;C5716E0C-B128-4B23-90BF-1033D311EEBB;31E40828-FC34-4EE4-AB0A-8E38A204002F;CF922EF7-C1EB-4873-A9D0-583460F63529;95F85AD9-9042-4E15-A889-3E905101DD85;E3D5AA5E-9623-4C8D-8686-FD83B5136D3D;940AC5C5-C0E4-4A39-8762-D703EAF73B2B;0E6ABFE4-B750-4A2F-BC01-04A57168C274;105167DE-6702-4A9F-ADEC-BD16B2B3BBBF;068CB073-8B12-4B10-A85D-ABAC0A48CFCD;2ECEA930-665D-4436-828F-59E257C04F2C;CB8ECDFA-3009-470F-B85A-1C4D557B2BDD;3EEDDC10-8961-4C0C-8138-A335FD7FB6C6;195C695A-03C5-48AD-B8A5-D65C5EAFA5B1;7720B627-E76C-4765-BE11-014C500F00EE;97A33FCF-43AE-4064-B503-E5E19AA520E2;DD77FC53-C923-4D8B-B2F9-FA42CAB32A03;09AFE539-8B7F-4CEF-AC63-DE4F7561DF2F;B60171A1-F6D2-4925-A150-8140E56AF1E3;C598A51C-332C-4C9F-9B93-15A3CA6FD3C3;AD3EC6D7-BEA6-4AE8-8675-6DC0EB4AA6AA;82295F88-F1AE-492A-A0AB-58662A6B4BEA;3C99C4DB-9BE8-40D1-88AE-35378DC85EFC;4078BA06-0903-4D71-817C-71A674F5A395"


                ' Gives every hazard without a Stato the value 'CRE'. The number returned by
                ' RunCommand is written to the log as the count of hazards set to 'In vigore'.
                Dim count As Integer = RunCommand("UPDATE norPericolo SET Stato = 'CRE' WHERE Stato is null")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli impostati come 'In vigore'", count)

                ' A null Localizzazione counts as Italian here. Rows with any localisation other
                ' than null, 'IT' or 'EN' are left with a null GruppoTematico by both this update
                ' and the next.
                count = RunCommand($"UPDATE norPericolo SET GruppoTematico = '{raccoltaGenerale}' WHERE GruppoTematico is null AND (Localizzazione is null OR Localizzazione = 'IT') ")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli spostati dentro la raccolta '{1}'", count, raccoltaGenerale)

                Me.ItemCurrent = 2

                ' Uses a condition that is disjoint from the previous one, so the two collection
                ' assignments can never overwrite each other, whatever their order.
                count = RunCommand($"UPDATE norPericolo SET GruppoTematico = '{generalCollection}' WHERE GruppoTematico is null AND Localizzazione = 'EN' ")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli spostati dentro la raccolta '{1}'", count, generalCollection)

                Me.ItemCurrent = 3

                ' Parameters are passed to RunCommand as name/value pairs. Here @tipoParam is
                ' 'PES' and @List is the Italian 'PES' GUID list.
                count = RunCommand(commandsQuery, "@tipoParam", "PES", "@List", guidItPesList, "@Separator", ";")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli localizzati in italiano contrassegnati come 'Situazioni pericolose'", count)
                Me.ItemCurrent = 4

                ' Same query and type 'PES', applied to the English GUID list.
                count = RunCommand(commandsQuery, "@tipoParam", "PES", "@List", guidEnPesList, "@Separator", ";")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli localizzati in inglese contrassegnati come 'Situazioni pericolose'", count)
                Me.ItemCurrent = 5

                ' Same query with type 'PEV', applied to the Italian GUID list.
                count = RunCommand(commandsQuery, "@tipoParam", "PEV", "@List", guidItEvList, "@Separator", ";")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli localizzati in italiano contrassegnati come 'Eventi'", count)
                Me.ItemCurrent = 6

                ' Same query with type 'PEV', applied to the English GUID list.
                count = RunCommand(commandsQuery, "@tipoParam", "PEV", "@List", guidEnEVList, "@Separator", ";")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli localizzati in inglese contrassegnati come 'Eventi'", count)
                Me.ItemCurrent = 7

                ' Runs after the retype steps and clears the SYS flag on every hazard that has it
                ' set, with no filter on Tipo or localisation.
                count = RunCommand("UPDATE norPericolo SET SYS = 0 WHERE SYS = 1")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli a cui e' stato rimosso il flag 'Di sistema'", count)

                Me.ItemCurrent = 8

                ' Reached only when none of the commands above threw an exception.
                ret = True

            End If

        Catch ex As Exception

            ' Any exception from the script or an UPDATE makes the patch report failure. Commands
            ' that ran before the exception are not undone by this method.
            ret = False

            ' The failure is logged at Info severity, the same level used for the progress
            ' messages.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, ex)

        Finally
        End Try

        ' A single exit point, so callers see False both when the script fails and when an
        ' exception is caught.
        Return ret

    End Function

#End Region

#Region "Funzioni Shared"

#End Region

End Class
