Imports GBasic
Imports GData

''' <summary>
''' Supplies calendars, price groups, period types, units, prices and ticket-group membership.
''' GetCalendar returns Nothing for an invalid or unknown calendar. GetPrice identifies a price by
''' price group, ticket code with its minimum unit, period type within its calendar, and currency,
''' each given with its company code. IsLinkTicketGroup tests one ticket code and unit against one
''' price group.
''' </summary>
Public Interface IPriceDataProvider
    ''' <summary>
    ''' Receives the price group the provider works with.
    ''' </summary>
    Sub Initialize(ByVal priceGroup As GPriceGroup)

    ''' <summary>
    ''' Retourne le calendrier correspondant au paramètre passés en paramètre
    ''' ou rien si le calendrier est invalide ou non trouvé..
    ''' </summary>
    ''' 
    Function GetCalendar(ByVal companyCode As GBString, ByVal code As GBString, ByVal calendarType As GData.GDeclaration.ECalendarType) As GData.GCalendar


    ''' <summary>
    ''' Retourne la liste des groupes de tickets par défaut par le companyCode passé en paramètre
    ''' </summary>
    ''' <remarks>Le companyCode ne devrait être que celui défini dans la configuration
    ''' Il n'y en a qu un défini dans la configuration</remarks>
    Function GetDefaultPriceGroup(ByVal companyCode As GBasic.GBString) As GData.GPriceGroup

    ''' <summary>
    ''' Retourne le type de période par défaut pour le calendar fournit.
    ''' </summary>
    ''' <remarks>Il devrait y avoir qu une type par défaut par calendar </remarks>
    Function GetDefaultPeriodType(ByVal calendar As GData.GCalendar) As GData.GPeriodType

    ''' <summary>
    ''' Retourne le type de période en cours pour le calendar fournit.
    ''' </summary>
    ''' <param name="dateValidity">La Date de validité sur laquelle baser la recherche du type de période</param>
    ''' 
    Function GetPeriodType(ByVal calendar As GData.GCalendar, ByVal dateValidity As GBasic.GBDate) As GData.GPeriodType


    ''' <summary>
    ''' Retourne le prix du produit fournit en fonction du type de période spécifié
    ''' </summary>
    ''' 
    Function GetPrice(ByVal priceGroup_CompanyCode As GBasic.GBString,
                      ByVal priceGroup_Code As GBasic.GBString,
                      ByVal ticket_CompanyCode As GBasic.GBString,
                      ByVal ticket_Code As GBasic.GBString,
                      ByVal ticket_MinUnit As Short,
                      ByVal periodType_CompanyCode As GBasic.GBString,
                      ByVal periodType_cal As GBasic.GBString,
                      ByVal periodType_CalType As GData.GDeclaration.ECalendarType,
                      ByVal periodType_Code As GBasic.GBString,
                      ByVal currency_CompanyCode As GBasic.GBString,
                      ByVal currency_Code As GBasic.GBString) As GData.GPrice

    ''' <summary>
    ''' Retourne le groupe de prix par le companyCode et le Code passés en paramètres.
    ''' </summary>
    ''' <remarks>Le companyCode et le Code sont sensés être consititutif de la clef primaire dans la table des groupes dans la DataBase.
    ''' Dans ce cas de figure, le résultat ne devrait être qu'un seul groupe</remarks>
    Function GetPriceGroup(ByVal companyCode As GBasic.GBString, ByVal code As GBasic.GBString) As GData.GPriceGroup

    ''' <summary>
    ''' Retourne le groupement d'Unit en fonction des paramètres fournis.
    ''' Tant que pas besoin de le supporter pas de le faire
    ''' </summary>
    ''' 
    Function GetUnit(ByVal companyCode As GBasic.GBString, ByVal code As GBasic.GBString) As GData.GUnit

    ''' <summary>
    ''' Retourne vrai si le ticket passé en paramètre fait partie du groupe de prix passé en paramètre.
    ''' </summary>
    ''' 
    Function IsLinkTicketGroup(ByVal priceGroup As GData.GPriceGroup,
                               ByVal ticketCode As GBasic.GBString,
                               ByVal ticketUnit As Short) As Boolean

  End Interface
