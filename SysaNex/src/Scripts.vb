' Defines fixed script definitions for one ticket-consolidation folder, writes them into the
' lt_scripts table, and reads a script back by GUID. Each Script value has a fixed GUID, and both
' methods rely on it. InsertScript turns that GUID into the existing ScriptId (or 0) and then
' inserts or updates the row. getScriptByGUID maps the GUID back to a Script holding ID, Name and
' GUID. InsertScript also resolves FolderGUID through ScriptFolders, so the folder must already
' exist in the database before a script is written. Both methods catch every exception, log it and
' return Nothing.
Option Explicit On

Imports LabTech
Imports LabTech.Interfaces

''' <summary>
''' Module members are shared, so each definition below is a single object created once.
''' InsertScript writes ID and FolderID into whichever object it is given, and those values stay on
''' it for later calls.
''' </summary>
Module Scripts

    ''' <summary>
    ''' Bit values meant to be combined with Or: OFFLINE Or SYSTEM is 1 + 16 = 17, which is the
    ''' ScriptFlags value every definition below carries.
    ''' </summary>
    <Flags>
    Public Enum ScriptFlags
        OFFLINE = 1
        SYSTEM = 16
    End Enum

    ''' <summary>
    ''' Every definition here shares the folder, the three True options and Flags 17; only GUID,
    ''' Name, LicenseData and Data differ. The GUID is fixed so that InsertScript can find the row
    ''' already stored for it and reuse its ScriptId. Data and LicenseData are opaque strings passed
    ''' unchanged into the ScriptData and LicenseData columns.
    ''' </summary>
    Public ReadOnly Script_TicketConsolidation_Antimalware As New Script With {
        .GUID = Guid.Parse("c7885958-86a7-11eb-9fe9-00155d5fed02"),
        .Name = "Security Event - Antimalware",
        .Notes = "This Script is provided as part of the Ixrotix BridaTix Integration and should not be modified in anyway as any changes made will be lost.",
        .FolderGUID = ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID,
        .LicenseData = "H4sIAAAAAAAUHVFXPBaIRJVC26D9rYEukrADfiKWGAH6jwGFtGi+WEp7qNrY29qYJb9OB1WyBZmjHy8SZh06pil1lDFGU6SiaUy+beZoMaGfR+o1PS2RuGu3oI5oVYY65p4U0OaaGkI42MqchdMW1PGKOESNfA8N6ST+yT1ja/+Un3+L7fn0hCXCCyRes8wOk1kaONhpdxkCtfeUCsn+/WNMOq/Cnt5pqm/E7pKUST==",
        .Data = "H4sIAAAAAAAEAO1aXXPaOBR935n+h/vCJHlgsAwOkCEeUyAJMzTZKcl2pi9EwSLVrD9YWU6b/vqVsZwYBmupiqd4U7/E0rVl6Rxz7j1yetM5o0s+xBzb7/4A6KXtaNUQzdE3znASvaDEcyNoZIE/McM+4YTl+i698AF7uY50sL/ERTQMbNRrrHesXXUZU9eetzsdq2t16p1T3K4jRB7q3QXp1g0DWZZrLYhrmNkoqxtWc27kJy2Hm3KyfFlFf87lBOSZ7L+Ig1V77NpWr5Fr5ReJbCfimMeR02vIjnzYtE3Zb671N+2L/ngyGspgcy3Y2gDSymEWMm4bYk3JX9k3CANOg5gk/S/nMnYTTahPV7dkpzIyDlwSiJknCxbRfDMP2ytSCuhMBXSo2VWAN3oST4Uh4Zh60XYEN8BobrRLAMtsHSha9cM4SuEJVYon01DQhFCBFkxHk9HgFu597H3FjFwLjbyHi483H+B+6cWPNJg9UO6SBRHTZrPH77MvNOIhe57JG+7h09Xo4wioC+fgLBLRDcQYToHE5B6jpTNmlXTm5xhZUI9c4ehLmXRkz9DiovlmuJhe9dHxkZN7eZ0zJ8POOTopQBd7hHFteFtVgledJF5rr1J02qqUTr/dfHpaKZ7UilEgGEZR3gsDKnSa0/nfhFNXSxDaVRKEbkeBXm0e+stY6AF1awVAOi/i6dS3g1cGxJ0qQaz1gr5/LR/gkuEnyp8/hwGBOvTF+mSGg9QD1WEt5YErJHzOiQthAC8UJuVFrYCSlItp7PuYPWsR0v3fE+L4JIrwY2GJlmL4PnT1AESVcuY/VaU9YS8mabG8ZOFSyAclkayHk7f0/GgWPUe3KzyHZIFjj99FhI2HR3B3Pb65hv5kAsdyMHQCk/GHsThR8pIOoMeMhr081AJvmBR3PhU6QheAISBfIcUHaASM/BNTlsgGAx4CxEsXcwI4APJNuBcaPJbj3jW84u+yUH2UQ5SGkfyFRLVVGrW9CNl1A9bYLiT22YAR8ZOR0ZYazWr5RtRWoCm1eHBzd317nGF6kkp82sz0PQueOxsMFO2BtwooQPugQMOQ/kIKWqoXelc8i9LkWXrjIPR9MX29RKnhGw81UaZvUS5BlqOoGlbxd+pTH+UQpWE4D5aodYncM1CVMoKtU+Xmh0fFY4u3Prbsjmyqai1ZM57zkY+pVytIWc6a/Xa2p67sqsRgZpdYa9Cbe3eQqMx9J1U94QwksuNhUR778X2nWhYv4OG/vmjt3QaWCS8yVQpglPLbN/f+0a9UhJQaeZd638z4llkEmNWyVW+3CDA1HNvBErW13t8zXtWyV4bqS8iu9srJbzcWbRVvSeWbNQHaycCae3dcOyhu1pb/2vcvwEex+uknAAA=",
        .FunctionScript = True,
        .MaintenanceScript = True,
        .IsolatedScript = True,
        .Flags = ScriptFlags.OFFLINE Or ScriptFlags.SYSTEM
    }

    ''' <summary>
    ''' Same shape as the definition above; its distinct GUID keeps it a separate lt_scripts row.
    ''' </summary>
    Public ReadOnly Script_TicketConsolidation_HyperDetect As New Script With {
        .GUID = Guid.Parse("c8916536-be41-11ed-85eb-00155d5fed02"),
        .Name = "Security Event - Hyper Detect",
        .Notes = "This Script is provided as part of the Ixrotix BridaTix Integration and should not be modified in anyway as any changes made will be lost.",
        .FolderGUID = ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID,
        .LicenseData = "H4sIAAAAAAAQLDROTAaRUPWW87B0fQEahhDHleETJIC5mhFKbJi+cS6w2dDs7lMGqd4MpuJARDuuDB/xBHdl5VYFxXBxSxDn/JWIKbCVAPjIrlu3kKGsqEzqV9H1ssiro9mJrwku35GbNu0z1FbL3a4eYKXmCO3Cnmoq9/16/V64+6EbEyw8GqgCCFWHleHUmHA6xIvjFLzl7BLgz3/4KxYd/9nhVolNE4KnJCBA",
        .Data = "H4sIAAAAAAAEAO1aXU/bMBR9n7T/cF8q4KFqnDZ8qUSBtkClAhOFTdpLMY0L1vLROQ7Q/fo5TQJp13idaUQzyAuxb+I457jn3uPQ7A8ZHfM25tj8/AmgGbeDaUM0O0+c4Sh6TIljB1BLA18wwy7hhGX6Thz/FjuZjniwr+Ii6nsmatZmO2auOgmpbQ5399C2Ud+u3pIGqiJE7OquQW6rmoYMwzZGxNb0dJTpDdM517KTTobrczJ+fovDIU8mkJwl/cehN213bdNo1jKt7Esi0wo45mFgNWtJRzasm3rSr8/0183jw26v006C9ZlgYw5II4OZz7ipiXeK/iZ9Ld/j1AtJ1P98nsQugh516fSW9DSJdD2beGLm0QuLaLaZhe0FKQl0ugQ6VN+TgNd5EE+FNuGYOsFiBOfAqM+1CwBLb6wpWtX1OArhCZWKJ12T0IRQjhb0O71O6wpuXOw8YkbOhUbewPHlxRncjJ3wjnqDW8ptMiJi2mxw92twTwPus8ng3r6Bb6edyw5QGw7AGkV664nbrRx1sTKPsJRERi+TyLyOjnsc3BfFw4g65FSMr0ZC/d2Q0D89RJsbM8t2/wW8ja0cfLFDGI8uUYK3USZ45anhpeIqRJ2NUqnz+82i26XiSa4YOYKh5UiB63tUiDSnwx+EU1tJEHbKJAh7uxL0KkPfHYdCD6hdyQHSehZPq7oYvCIg3i0TxEoL9OildoAThh8on3z3PQJVOJ2MRZ9wO2TIIbY+VZjJeWBPg8QG34NnDqMKo5JXYcRs9EPXxWyiVmbs/fecWC4JAnyXW6fFIB759kQJQFQqS/6qQu0BOyGJi+Ux88V65pQESVEcrdODjUEwCa6meLbJCIcOvw4I67Y34Pq8e3EOh70ebCaDoS3odc+64kTKSzyAGjMKvnJda7xIOJhLhZTQEWDwyCPE+AANgJGfIWWRcDDgPkA4tjEngD0gT8K9UO+uGNuu4BM/KkP5UQxRCl7yDYnakWnU4jpk2Z1XbbGQmPstRsRPJok25GiWyzqiHQmaiRa3Lq7PrzZTTLdiiY+bqb6nwQNrjoG8ze9GDgVoFRQoeNI3pKAhW9DL4pmXJvfjG1u+64rpqyVKBeu4rokyXkWZBFmMoiq4xY/UJz+KIUrBc64tUbMSuWKgSmUEG9vS/Q+Hisfm734s2CCZV9VK9M54yDsupk4lJ2Ut9t9zqSu9KjKY6SXGDPT6yh0kKnLrSVZPWK0E2W47L4/9+9ZTJY3n8PC3r1krt4FFwot0mQJohfz29ZV/8CsUIalGXsfeNzW+RRYBerls1fstAnQFx7a2RC2s91eMV7nslSb7GLKsvbKy2425n/T/TOXzNQFaysDqK3dcSyhu2k7+p+83biLsLeInAAA=",
        .FunctionScript = True,
        .MaintenanceScript = True,
        .IsolatedScript = True,
        .Flags = ScriptFlags.OFFLINE Or ScriptFlags.SYSTEM
    }

    ''' <summary>
    ''' Same shape again, under its own GUID and name.
    ''' </summary>
    Public ReadOnly Script_TicketConsolidation_NetworkAttackDefense As New Script With {
        .GUID = Guid.Parse("c8b3192a-c3c7-11ed-85eb-00155d5fed02"),
        .Name = "Security Event - Network Attack Defense",
        .Notes = "This Script is provided as part of the Ixrotix BridaTix Integration and should not be modified in anyway as any changes made will be lost.",
        .FolderGUID = ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID,
        .LicenseData = "H4sIAAAAAAAFJZZTAJbJDUFQ81X4hTMi7wrsbvpHRBvNbJG4CDzhZgoDA9K4jyuBztlqdg2g0BVabk3CqaJBnqIAHoJvHu14WwexW2aMR0g8HF01pTIDTVMKmQxeC4Hi7F3O7MRQKcIXipNaPfmmf6KcDHpbRy5oe2NGOv5C/4I9P+fdpAjlGmqzoL09DYYMGU92KhtiXuumm+f8/RTjAQg9G066LCHKxcwiGNAY",
        .Data = "H4sIAAAAAAAEAO1aXXPaOBR935n+h/vCJHlgsAw0SYd4TIEknqGkU5LdmX0hiq2kmviDleS09NdXxnZiWKxlVTzFTf0SS9cf0jni3Hvk9KYuo3MxxAJbb/4A6KVtvmzI5uirYDiJnlPiexxaeeAjZjgggrBC34Uf3WG/0JE+7E95EY1CC/Vaqx0rV13E1LPck7s2OjVx0227x02EiNc86ZK7pmGgbtfr3hPPMPOnLG9YjrlVHHT2uKkg8+dZ9F2RDSA7y/rP43DZdjyr22sVWsVJIsvmAouY271W1lEMm5aZ9Zsr/W3rvO+MR8Ms2F4JdtaA7BYwi5iwDDmn5G/WN4hCQcOYJP3P51nsio9pQJe35KdZxAk9EsqRJxOW0WKzCNsLUgroTAV0qH2qAG/0JN8KQyIw9flmBNfAaK+1KwDL7OwpWs39OCrhCdWKJ9NQ0IRQiRZMR+PR4BpuPSmNy1snUiVv4fzT1Qe4nfvxAw1nd1R45J7IgbPZw7fZZ8pFxBazEHu38Nfl6NMIqAdnYN8nkhvK++0SgbFX3mJrKY1ZJ6X5MU54FDOXOPPK6MhfoMdE+9UwMb3so8ODF7gOjsoQxT5h4hLzz3qQduoEqToxvNRblWhzt1ba/Hpz6Nta8aRWiRKRMErEIIhCKpVZUPeRCOppCcJxnQTh9ESBXsONgnks9YB6jRIgC+rZ3AxeFRCf1AlirQX6/qVggAuGn6hY/B2FBJowIeJLxB6hLwR2H6XpkVdxAqkFasJavQZpk3gQhfDMZ1JhNMryYcrMNA4CzBZ6OfH0l+fHDgjn+KG0TktBfB95Cy0AUa3M+Q8Vak/Yj0laLc9ZNJdqQgnPiuJknZ4dzPiCXy/xlIsdx7644YQ5wwO4mThXE+iPx3CYPQwdwdj54MgTJS/pA/SY0XCY+1rvDZNaL6BSVug9YAjJF0jxAcqBkX9iyhLhYCAigHjuYUEAh0C+SvtCw4dqDLyGWfxdJaqPaojS8JI/kahjlUZtrkm23YM1NguJ9W7AiPzJZNGOGs162Uh0rEAz0+LB1c3k+jDH9CiV+LSZ63sePLPXGCjbBu+UUIB2QYGGP/2JFHRUC3pbPMvS5Lv0xkEUBHL4eolSw0bua6JMV1EhQVajqBrO8XfqUx/VEKXhP/eWqFWJ3DFQtTKCnbfKvRCfyteW74Rs2CxZV9VGMmfsilGAqd8oSVmb/fda6sqvSgxmfkl3BXpz5w4SVbkNpaon7EGGrDMsy2P/fxuqkcdLePivT1o7t4FVwotMlQIYlfz2zZ1/9asUIaVG3qTeNze+VRYBZr1s1estAkwNx7a3RG2s93eMV73slaH6MLKtvbKL242ln/T/ncrXawK0lYE1d+64tlDcvJ39d993khqCQuwnAAA=",
        .FunctionScript = True,
        .MaintenanceScript = True,
        .IsolatedScript = True,
        .Flags = ScriptFlags.OFFLINE Or ScriptFlags.SYSTEM
    }

    ''' <summary>
    ''' Last definition in the set; it uses the same folder, options and flags as the others.
    ''' </summary>
    Public ReadOnly Script_TicketConsolidation_EDR As New Script With {
        .GUID = Guid.Parse("e8ecd83f-533e-11ec-8bb3-00155d5fed02"),
        .Name = "Security Event - Endpoint Detection and Response",
        .Notes = "This Script is provided as part of the Ixrotix BridaTix Integration and should not be modified in anyway as any changes made will be lost.",
        .FolderGUID = ScriptFolders.ScriptFolder_IxrotixGZ_TicketConsolidation_Definition.GUID,
        .LicenseData = "H4sIAAAAAAAVBDEUDQvGHAKB47R6aQUsrxNKJajDNGDH1Aokozw/kQ4y0pJz1lSHci0JydVFABc8mSXi7AWu6VJLcIVsDuYor2kMIBUGVTtIrqO4+lirxAlEhvKxMnvsel8SfUuIjvPALNq5nPNpuhsSJoZROi+fR2pFK7EL/e++/LV3v4QU6oeXWcVuQjFM1eokSZPtRHBHv92MV68UdV8/3RzlqSe0am7DGDF=",
        .Data = "H4sIAAAAAAAAA+1bW3PiNhR+Lr9CwwxNMrM02IYEcmHMgpMyw5JOIN2ZvoCwBWjqC7VFsumvr3wLNrEV7IgS7y4vsS6Wjr5zdHS+I+dqpNp4RXqQwHYJgCu/6LjPtKR8IzZ0224w0jUHnAb1f0AbGogge1N1q1szqG/K/kB/0i7YMtvC1Wm8Itrpdo21NmoiVWtK82pDklBVEJBabc5mUrVWExoNrTFHWk0MB/FecKU9jYgbDDYiaBWK31FJMHnw5FffrE2v2NfajavTSCmyOKEtOwSStSNfnQYVkVaxLQbVYrRaat90+gOlF7RJ0bZ6HLzGBijLJu0aXYr716/qWibB5hq51S/PftOdM8AG9l4IH/2Gvqkhk0rsLpM2RosRpF7QSUdLTEdLkFrpeCmPdELQQwRi3UkELY6AFC9yxkesfziAqh/jx1s1QjFUI9bSNSMIyZt8pAyU7hhMsaliV6S+NgU393dfwHSlrxfYnMww0dAcUXntyeLfyRI7xLKfJ0izp+Dr78q9ArAGroE8d92nSV2mnOw2NhNkdx1iIVxHPvjHQDaQhtfGSLVsNF7ayFlaugvpcaAbJ97A0o4KCVq46jHgaoXNRaiiadjgHitTOvZRc95SZ+r5rNo4Q2ln0dHJZckTcIkXy13FA5wEbImzZq05E94SsBSI0e2MlNIvdLQhcNAjsjF59kQGv+rkMgXjsdu73KyL4vlcUlkzlZOHXpDL65SxO8NeoiAJWAZi7KARphipI+8CZdkzS2/wwd1X5f44nOKEKqOsW0/lTGixBvPhKmdaNms8d93lzEtVBiNl19UoVJedESBY/RuRbmipD/1eVlc59Y37TWcpv55Kzu42pe/YbfqnVug1Xk6t3bxOqtNJwv0oWUXxnv0cAXG9EOphxnsbksQ75GoUI+T6EaPhs2KohulXkt1KLXmrG5aJqSf3dzzOEb+eF2Kn8wNMhw7xuHKeYL9ZCLBazXSwKqplrNbUK2KtkoybvGFDcjXZvHjbYOtHg/W1EfK0UqEY6awce/rzJnYCtzZ8pGH2X5aJQBUopraysJ8BQ96QAJoauEfOyjIdBPz0mOY1Ig3Q5heVubFuhRVIjdaGAe3nHIrInJwpiiIor3QcuEjjCD5uny0tD2jfc0bFowaPUF+jgBPY1gpRz4mcIO53jfH6aOI8O2MPwx6aw7VOHhxk93tH4GHYvxuCzmDwkuIQTsCg/6VPH1iq8N/PoYxi8DRmqOt6BNvA1E3gOYDARE8BWwbYATb6Z41t1yPYgFgArFcapU3UdwD0jXJkSsi4J2wzc6uf9CHtx103BaF25wznkxyN7XZ/Vkv0EO2Lro3orgga6ywAMxOww/gL4TwdwDBpe/cwHB+HMJ74/tovhs46bLyWt0BPubWsJ6MuvBv1YpA4oc4w2x0hTDnlLoKUl2UYVO4c5xxfZid8YARTtv67EeRL4j4ygtJ+EBT50ra9IciKC+I+i9u5LBaDSDGh8ZGJhJ/cQcpMnNjBy0EM6NARZfDjrpvMPOowusmTCti+bUrJCfh81tsFdPCwew43yfdual9I1s9Y2UId0xlTc4UJ2cQtMCvuUqFKFANivZIcP8qx7JWcGEeGndxUTdijEUM7MyM6CNotRjwvdwM0N6b57pR3JWxOxp5twHw5UgEgfTPd/fqjgyx48mU/ezv2RMaxV+N+4BSE0DCDyaSAmh9Cxbh1YiL04Gcrw1TlngJLifPnvz8DS4664fz970ECS/Z1yXyS/OUU1JFN3C/YJm64BG10LEcOGvlT9FO2k+Rzx8/257unkvjeU+0LeFaqWN6sP1OyaMtA2xdDq7uE5gI5iUHmFm58r5QOlOaILZffbi4GtxFqjE8hdkyiydGLyTTKuMQOCANJsIQOmCFkBnd02idAlsi/THXoI3R7PCKgeqrRAHUIQKfnIn2cId16+q1USrD3Lc4k7GLAfCmRuLdMp5SqpLgRvmGx6Qx/m0umaD5GKCW+7Gdv6DG3/7a/4+cAisFlCsMNpf+ZBoVF/x86/wOZubsS3jkAAA==",
        .FunctionScript = True,
        .MaintenanceScript = True,
        .IsolatedScript = True,
        .Flags = ScriptFlags.OFFLINE Or ScriptFlags.SYSTEM
    }

    ''' <summary>
    ''' Looks up a script row by GUID and returns a Script with only ID, Name and GUID filled from
    ''' the first matching row. When nothing matches, Rows.Item(0) throws and control lands in the
    ''' Catch. The caller therefore gets Nothing both for a missing row and for a database error.
    ''' </summary>
    Public Function getScriptByGUID(ByRef DBHost As Interfaces.IDatabaseAccess, Guid As Guid) As Script

        Try
            LogEvent("DEBUG-ALL: START getScriptByGUID", False, Nothing)

            ' The GUID is sent in its default string form, lowercase with hyphens (e.g.
            ' c7885958-86a7-11eb-9fe9-00155d5fed02). ScriptGuid must compare equal to that text
            ' for a row to match.
            Dim Parameters As New List(Of Interfaces.IQueryParameter) From {
                New Interfaces.QueryParameter() With {
                    .Name = "@GUID",
                    .Data = Guid.ToString
                }
            }

            Dim q As New ParameterizedQuery3 With {
                    .Query = "SELECT `ScriptId`, `FolderId`, `ScriptName`, `ScriptNotes`, `ScriptGuid` FROM `lt_scripts` WHERE `ScriptGuid` = @GUID",
                    .Parameters = Parameters
                }

            Dim ScriptDef As Script = Nothing
            ' Using disposes the DataSet even though Return leaves from inside the block.
            Using ds As DataSet = DBHost.ParameterizedQuery(q)
                ' Only the first row of the first table is read; if several rows share the GUID,
                ' the rest are ignored. CInt and CStr throw on a DBNull column value, which also
                ' ends in Nothing.
                ScriptDef = New Script With {
                        .ID = CInt(ds.Tables(0).Rows.Item(0).Item("ScriptId")),
                        .Name = CStr(ds.Tables(0).Rows.Item(0).Item("ScriptName")),
                        .GUID = Guid.Parse(CStr(ds.Tables(0).Rows.Item(0).Item("ScriptGuid")))
                    }
                Return ScriptDef
            End Using

        Catch ex As Exception
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            ' Finally runs after the Return inside Using as well as after a caught exception, so
            ' every call logs a FINISH line.
            LogEvent("DEBUG-ALL: FINISH getScriptByGUID", False, Nothing)
        End Try

        ' Reached only when something in the Try block threw.
        Return Nothing

    End Function

    ''' <summary>
    ''' Writes a Script into lt_scripts as a single insert-or-update. Before building the query it
    ''' changes the passed object, setting ID from the stored row for its GUID and FolderID from its
    ''' folder GUID. If any step throws, the write is skipped and only a DEBUG log line records it.
    ''' </summary>
    Public Function InsertScript(ByRef DBHost As Interfaces.IDatabaseAccess, script As Script)

        Try
            LogEvent("DEBUG-ALL: START InsertScript", False, Nothing)

            Dim parameters As New List(Of Interfaces.IQueryParameter) From {
                New Interfaces.QueryParameter("@Guid", script.GUID.ToString)
            }

            ' UNION ALL (SELECT 0) with LIMIT 1 always yields one row: the stored ScriptID when
            ' the GUID already exists, otherwise 0. For example, the first run for a new GUID
            ' gives 0, and a later run gives that row's ScriptId. The INSERT below then reuses
            ' that ScriptId.
            script.ID = CInt(Database.getSQLValue(DBHost, "SELECT `ScriptID` FROM lt_scripts WHERE `ScriptGuid` = @Guid UNION ALL (SELECT 0) LIMIT 1", parameters))

            ' The folder is resolved by GUID at write time, so it has to be inserted first. If
            ' this lookup gives Nothing, reading .ID throws and the Catch skips the write.
            script.FolderID = ScriptFolders.getScriptFolderByGUID(DBHost, script.FolderGUID).ID

            ' Every value is passed as a string. Booleans become "1" or "0" through
            ' Convert.ToInt32, and Flags becomes its numeric text, "17" for the definitions above.
            parameters = New List(Of Interfaces.IQueryParameter) From {
                New Interfaces.QueryParameter("@ID", CStr(script.ID)),
                New Interfaces.QueryParameter("@NAME", script.Name),
                New Interfaces.QueryParameter("@Guid", script.GUID.ToString),
                New Interfaces.QueryParameter("@Notes", script.Notes),
                New Interfaces.QueryParameter("@DATA", script.Data),
                New Interfaces.QueryParameter("@LicenseData", script.LicenseData),
                New Interfaces.QueryParameter("@Parameters", script.Parameters),
                New Interfaces.QueryParameter("@FolderId", CStr(script.FolderID)),
                New Interfaces.QueryParameter("@Maintenance", CStr(Convert.ToInt32(script.MaintenanceScript))),
                New Interfaces.QueryParameter("@FUNCTION", CStr(Convert.ToInt32(script.FunctionScript))),
                New Interfaces.QueryParameter("@Isolated", CStr(Convert.ToInt32(script.IsolatedScript))),
                New Interfaces.QueryParameter("@Flags", CStr(script.Flags))
            }

            ' ON DUPLICATE KEY UPDATE is MySQL's upsert: when the new row clashes with an existing
            ' unique key, only the listed columns are overwritten. LicenseData, Permission,
            ' EditPermission, ComputerScript, ScriptVersion and ScriptGuid therefore keep their
            ' stored values when an existing row is updated. IsolatedScript is written into the
            ' LocationScript column. The permission strings, ComputerScript 1 and ScriptVersion 1
            ' are fixed literals, not parameters.
            Dim q As New Interfaces.ParameterizedQuery() With {
                .Query = "INSERT INTO `lt_scripts` (`ScriptId`, `FolderId`, `ScriptName`, `ScriptNotes`, `Permission`, `EditPermission`, `ComputerScript`, `LocationScript`, `MaintenanceScript`, `FunctionScript`, `LicenseData`, `ScriptData`, `ScriptVersion`, `ScriptGuid`, `ScriptFlags`, `Parameters`) " &
                         "VALUES (@ID, @FolderID, @NAME, @Notes, '1,2,4,', '1,4,', 1, @Isolated, @Maintenance, @FUNCTION, @LicenseData, @DATA, 1, @Guid, @Flags, @Parameters) " &
                         "ON DUPLICATE KEY UPDATE `ScriptName` = Values(ScriptName), `ScriptData` = VALUES(scriptdata), `ScriptNotes` = VALUES(ScriptNotes), `Parameters` = VALUES(Parameters), `FolderId` =  VALUES(FolderId), `ScriptFlags` = VALUES(ScriptFlags), `LocationScript` = VALUES(LocationScript), `MaintenanceScript` = VALUES(MaintenanceScript), `FunctionScript` = VALUES(FunctionScript)",
                .Parameters = parameters
            }

            ' A single statement with no transaction around it; its result is discarded.
            DBHost.ParameterizedNonQuery(q)

        Catch ex As Exception
            ' A failure in the ID lookup, the folder lookup or the write is reduced to its message
            ' text; the exception type and stack trace are not logged.
            LogEvent("DEBUG: " & ex.Message, False, Nothing)
        Finally
            LogEvent("DEBUG-ALL: FINISH InsertScript", False, Nothing)
        End Try

        ' The function has no declared type, and every path returns Nothing. Callers can't tell
        ' from the result whether the write succeeded.
        Return Nothing
    End Function

End Module
