''' <summary>
''' Supplies localized interface text through two nested classes, each with one shared member that
''' selects strings by a language name. getLang lowercases the name and returns a new list of
''' purchase benefit lines. langOnlineForum matches the name without lowercasing it and returns a
''' single forum label. Neither keeps any state between calls, so they can be called in any order.
''' </summary>
Public Class CommLanguage
    Public Class PurchaseBenefits
        ''' <summary>
        ''' Builds the list afresh on each call, always in the same six-line order for a matched
        ''' language: feature set, upgrades, support, reliability, updates, refund guarantee.
        ''' Callers that index lines by position rely on that order. Omitting the argument gives
        ''' English, but passing Nothing explicitly makes ToLower raise a NullReferenceException.
        ''' </summary>
        Public Shared Function getLang(Optional ByVal langName As String = "English") As Collections.ArrayList
            Dim listLang As New Collections.ArrayList
            ' Lowercasing makes the match case-insensitive, so "French" and "FRENCH" both reach
            ' the "french" branch.
            Select Case langName.ToLower
                Case "english"
                    listLang.Add("Fully-featured pro version")
                    listLang.Add("Free upgrades of future versions")
                    listLang.Add("Free lifetime technical support by email")
                    listLang.Add("Safe, stable, reliable and always work")
                    listLang.Add("Prompt releases and security updates")
                    listLang.Add("30-day money back guarantee")
                Case "french"
                    listLang.Add("Version professionnelle multifonctions")
                    listLang.Add("Mises à niveau gratuites vers les versions ultérieures ")
                    listLang.Add("Support technique par email gratuit et sans limite dans le temps")
                    listLang.Add("Sûr, stable, fiable et toujours opérationnel")
                    listLang.Add("Mises à jour logicielles et de sécurité rapides")
                    listLang.Add("Garantie de remboursement de 30 jours ")
                ' Both Portuguese names share one list, so the Brazilian variant gets the same
                ' wording.
                Case "portuguese", "portuguesebrazil"
                    listLang.Add("Versão profissional completa")
                    listLang.Add("Atualizações grátis de futuras versões")
                    listLang.Add("Apoio técnico permanente por e-mail")
                    listLang.Add("Seguro, estável, fiável e sempre funcionando")
                    listLang.Add("Lançamentos pontuais e atualizações de segurança")
                    listLang.Add("Garantia de reembolso de 30 dias")
                Case "spanish"
                    listLang.Add("Versión profesional completa")
                    listLang.Add("Actualizaciones gratuitas en futuras versiones")
                    listLang.Add("Asistencia técnica permanente por email")
                    listLang.Add("Seguro, estable, fiable y funciona siempre")
                    listLang.Add("Puntualidad en los lanzamientos y actualizaciones de seguridad")
                    listLang.Add("Garantía de reembolso de 30 días")
                Case "dutch"
                    listLang.Add("Professionele versie met alle functies")
                    listLang.Add("Gratis updates voor toekomstige versies")
                    listLang.Add("Levenslange gratis technische ondersteuning per email")
                    listLang.Add("Veilig, stabiel, betrouwbaar en werkt altijd")
                    listLang.Add("Stipte veiligheids updates")
                    listLang.Add("30 dagen niet-goed-geld-terug garantie")
                Case "italian"
                    listLang.Add("Versione Pro completa di funzionalità")
                    listLang.Add("Aggiornamenti gratuiti di versioni future")
                    listLang.Add("Assistenza tecnica gratuita via email per sempre")
                    listLang.Add("Sicuro, stabile, affidabile e sempre funzionante")
                    listLang.Add("Aggiornamenti di versioni e sicurezza sempre disponibili")
                    listLang.Add("Garanzia 30 Giorni Soddisfatti o Rimborsati")
                ' Either spelling selects the Japanese list, so callers passing either name get
                ' the same result.
                Case "janpanese", "japanese"
                    listLang.Add("全機能が装備されたポロバージョン")
                    listLang.Add("新バージョンが無料でアップデートされる")
                    listLang.Add("生涯無料でテクニックサポートを提供する")
                    listLang.Add("安全しかも安定で、信頼性が高く、動作がうまくいける")
                    listLang.Add("リリーズとセキュリティのアップデートを提示する")
                    listLang.Add("30日間の返金保証")
                Case "german", "deutsch"
                    listLang.Add("Pro-Version mit unzähligen Funktionen")
                    listLang.Add("Kostenlose Upgrades auf zukünftige Versionen")
                    listLang.Add("Kostenloser lebenslanger E-Mail-Support")
                    listLang.Add("Sicher, stabil, zuverlässig und funktioniert immer")
                    listLang.Add("Schnelle Veröffentlichungen und Sicherheitsupdates")
                    listLang.Add("30 Tage Geld-zurück-Garantie ")
                ' The native-script name and both Chinese variant names map to one list, so the
                ' traditional variant receives these same lines.
                Case "中文", "chinesesimplified", "chinesetraditional"
                    listLang.Add("功能完善的专业版软件")
                    listLang.Add("可免费升级软件")
                    listLang.Add("提供终身免费的技术支持和服务")
                    listLang.Add("安全，稳定，可靠，持久可用")
                    listLang.Add("及时发布安全更新")
                    listLang.Add("30天内不满意无条件退款 ")
                ' Nothing is added here, so an unknown name returns an empty list rather than the
                ' English one, and callers get Count = 0.
                Case Else
            End Select
            ' The list is new per call, so a caller may add or remove items without affecting
            ' later results.
            Return listLang
        End Function
    End Class
    Public Class Langs
        ''' <summary>
        ''' Unlike getLang, the name is not lowercased, so under the default Option Compare Binary
        ''' only the listed casing matches. For example, "french" falls to Case Else and gets
        ''' "Forum". Nothing compares as an empty string in a VB Select Case, so it also reaches
        ''' Case Else instead of throwing.
        ''' </summary>
        Public Shared ReadOnly Property langOnlineForum(ByVal langName As String) As String
            Get
                Select Case langName
                    Case "French"
                        Return "Forum"
                    Case "German", "Deutsch"
                        Return "Forum"
                    Case "Italian"
                        Return "Foro"
                    Case "Spanish"
                        Return "Foro"
                    ' Three spellings are accepted here, while getLang accepts only "portuguese"
                    ' and "portuguesebrazil".
                    Case "PortugueseBrazil", "Portugese", "Portuguese"
                        Return "Fórum"
                    Case "Japanese"
                        Return "フォーラム"
                    Case "Dutch", "Nederlands"
                        Return "Foorumi"
                    Case "ChineseSimplified"
                        Return "在线论坛"
                    Case "ChineseTraditional"
                        Return "論壇"
                    Case "Norwegian"
                        Return "Forum"
                    Case "Polish"
                        Return "Forum"
                    Case "Romanian"
                        Return "For"
                    Case "Russian"
                        Return "форум"
                    Case "Turkish"
                        Return "Forum"
                    Case "Ukrainian"
                        Return "форум"
                    ' English and every unlisted name, including lowercase forms of listed ones,
                    ' return the English label.
                    Case Else
                        Return "Forum"
                End Select
            End Get
        End Property
    End Class

End Class
