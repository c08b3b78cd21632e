' Declares enumerations that let XmlSerializer map string values from the web service's XML schema
' onto .NET enum values and back. Each enum carries an XmlTypeAttribute naming the schema
' namespace of its type, so the serializer matches it against the type of the same name in that
' namespace. No member has an XmlEnumAttribute, so each value is read and written as its member
' name exactly as declared, leading underscore included, and an unknown string fails
' deserialization. No member has an explicit value either, so each integer value is its position
' in the declaration, counting from zero.
Imports System.Xml.Serialization



Namespace com.netsuite.webservices

  ''' <summary>
  ''' The twenty members take integer values 0 to 19 in declaration order, so _accountsPayable is 0
  ''' and _unbilledReceivable is 19; in XML, _bank appears as the text _bank, not as its number.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum AccountType
    _accountsPayable
    _accountsReceivable
    _bank
    _costOfGoodsSold
    _creditCard
    _deferredExpense
    _deferredRevenue
    _equity
    _expense
    _fixedAsset
    _income
    _longTermLiability
    _nonPosting
    _otherAsset
    _otherCurrentAsset
    _otherCurrentLiability
    _otherExpense
    _otherIncome
    _statistical
    _unbilledReceivable
  End Enum

  ''' <summary>
  ''' Three states valued 0, 1 and 2; a field of this type that is never set holds _active, because
  ''' that member is 0.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum AccountingBookStatus
    _active
    _inactive
    _pending
  End Enum

  ''' <summary>
  ''' Bound to the common platform namespace rather than the accounting lists namespace used above;
  ''' _consumer is 0 and _licensee is 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum AlcoholRecipientType
    _consumer
    _licensee
  End Enum

  ''' <summary>
  ''' Two modes valued 0 and 1, so an unset field reads as _effectiveDate.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum AssemblyItemEffectiveBomControl
    _effectiveDate
    _revisionControl
  End Enum

  ''' <summary>
  ''' Unlike most enums here, the members have no leading underscore, so the XML text is the bare
  ''' name, such as pending or finishedWithErrors; values run from failed = 0 to retry = 5 in
  ''' declaration order.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum AsyncStatusType
    failed
    finishedWithErrors
    pending
    processing
    finished
    retry
  End Enum

  ''' <summary>
  ''' Three single-letter codes valued 0, 1 and 2; an unset field reads as _n.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum AvsMatchCode
    _n
    _x
    _y
  End Enum

  ''' <summary>
  ''' Has the same eighteen members in the same order as BillingScheduleFrequency, but it is a
  ''' separate type in the relationships namespace; converting between the two through the integer,
  ''' for example _monthly = 10 in both, holds only while the two member lists stay identical.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.relationships_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingAccountFrequency
    _annually
    _custom
    _daily
    ''' <summary>
    ''' Members are alphabetical, so numeric order does not follow period length: _daily is 2 while
    ''' _hourly is 9.
    ''' </summary>
    _endOfPeriod
    _everyFourWeeks
    _everyThreeYears
    _everyTwoMonths
    _everyTwoWeeks
    _everyTwoYears
    _hourly
    _monthly
    _never
    _oneTime
    _quarterly
    _startOfPeriod
    _twiceAMonth
    _twiceAYear
    _weekly
  End Enum

  ''' <summary>
  ''' Bound to the accounting lists namespace; although its members match BillingAccountFrequency
  ''' name for name, VB treats the two as distinct types.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleFrequency
    _annually
    _custom
    _daily
    _endOfPeriod
    _everyFourWeeks
    _everyThreeYears
    _everyTwoMonths
    _everyTwoWeeks
    _everyTwoYears
    _hourly
    _monthly
    _never
    _oneTime
    _quarterly
    _startOfPeriod
    _twiceAMonth
    _twiceAYear
    _weekly
  End Enum

  ''' <summary>
  ''' _sunday through _saturday take 0 to 6, the same numbers System.DayOfWeek uses, so a cast lines
  ''' them up; _day is 7 and has no DayOfWeek counterpart, so casting it yields an undefined
  ''' DayOfWeek value.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleMonthDow
    _sunday
    _monday
    _tuesday
    _wednesday
    _thursday
    _friday
    _saturday
    _day
  End Enum

  ''' <summary>
  ''' _first to _fourth hold 0 to 3, one less than the ordinal they name; _last holds 4, so adding
  ''' one to it gives 5 rather than a specific week.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleMonthDowim
    _first
    _second
    _third
    _fourth
    _last
  End Enum

  ''' <summary>
  ''' Two values, _dom = 0 and _dowim = 1; these names match the suffixes of BillingScheduleMonthDow
  ''' and BillingScheduleMonthDowim above.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleRecurrenceMode
    _dom
    _dowim
  End Enum

  ''' <summary>
  ''' _anniversaryBillDate is 0, so an unset field of this type holds it.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleRecurrencePattern
    _anniversaryBillDate
    _fixedBillDate
  End Enum

  ''' <summary>
  ''' Alphabetical, so _custom = 0, _days = 1, _months = 2 and _weeks = 3; the numbers do not grow
  ''' with the length of the unit, since _weeks sits above _months.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleRecurrenceRecurrenceUnits
    _custom
    _days
    _months
    _weeks
  End Enum

  ''' <summary>
  ''' The member names look numeric, but the values are positions: _1 = 0, _2 = 1, _3 = 2, _4 = 3
  ''' and _6 = 4, so CInt(BillingScheduleRepeatEvery._6) returns 4. Take the count from the name; in
  ''' XML this member appears as the text _6.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleRepeatEvery
    _1
    _2
    _3
    _4
    _6
  End Enum

  ''' <summary>
  ''' Values run from _chargeBased = 0 to _timeAndMaterials = 4, so an unset field reads as
  ''' _chargeBased, not _standard.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleType
    _chargeBased
    _fixedBidInterval
    _fixedBidMilestone
    _standard
    _timeAndMaterials
  End Enum

  ''' <summary>
  ''' Same eight members and numbering as BillingScheduleMonthDow, _sunday = 0 to _day = 7, but a
  ''' distinct type.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleYearDow
    _sunday
    _monday
    _tuesday
    _wednesday
    _thursday
    _friday
    _saturday
    _day
  End Enum

  ''' <summary>
  ''' Mirrors BillingScheduleMonthDowim, from _first = 0 to _last = 4.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleYearDowim
    _first
    _second
    _third
    _fourth
    _last
  End Enum

  ''' <summary>
  ''' Months run from _january = 0 to _december = 11, so the calendar month number is the value plus
  ''' one: _march is 2, which is month 3.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleYearDowimMonth
    _january
    _february
    _march
    _april
    _may
    _june
    _july
    _august
    _september
    _october
    _november
    _december
  End Enum

  ''' <summary>
  ''' Same twelve members and zero-based numbering as BillingScheduleYearDowimMonth, so a value
  ''' converts between them through its integer; for example, _july is 6 in both.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum BillingScheduleYearMonth
    _january
    _february
    _march
    _april
    _may
    _june
    _july
    _august
    _september
    _october
    _november
    _december
  End Enum

  ''' <summary>
  ''' Bound to the financial transactions namespace; _global = 0 and _local = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.financial_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum BudgetBudgetType
    _global
    _local
  End Enum

  ''' <summary>
  ''' _private = 0, _public = 1 and _showAsBusy = 2, so an unset field reads as _private.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum CalendarEventAccessLevel
    _private
    _public
    _showAsBusy
  End Enum

  ''' <summary>
  ''' _optional = 0 and _required = 1, so an unset field means _optional.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum CalendarEventAttendeeAttendance
    _optional
    _required
  End Enum

  ''' <summary>
  ''' Bound to the core platform namespace, while the other calendar enums here use the scheduling
  ''' activities namespace; values run from _accepted = 0 to _tentative = 3.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum CalendarEventAttendeeResponse
    _accepted
    _declined
    _noResponse
    _tentative
  End Enum

  ''' <summary>
  ''' Values follow text order, not duration: _none = 0, _0minutes = 1, _10minutes = 2, _12hours =
  ''' 3, _15minutes = 4, up to _8hours = 16. Comparing two values therefore does not compare lead
  ''' times; a time span has to come from the member name.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum CalendarEventReminderMinutes
    _none
    _0minutes
    _10minutes
    _12hours
    _15minutes
    _1day
    _1hour
    _1week
    _2days
    _2hours
    _30minutes
    _3days
    _3hours
    _4hours
    _5hours
    _5minutes
    _8hours
  End Enum

  ''' <summary>
  ''' _none is 0, so an unset field holds _none; _eMail keeps its mixed case in the XML text.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum CalendarEventReminderType
    _none
    _eMail
    _popupWindow
  End Enum

  ''' <summary>
  ''' Values run from _canceled = 0 to _tentative = 3, so an unset field reads as _canceled.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum CalendarEventStatus
    _canceled
    _completed
    _confirmed
    _tentative
  End Enum

  ''' <summary>
  ''' _completed = 0, _execute = 1, _inProgress = 2 and _notStarted = 3. _inProgress is 2 here but 1
  ''' in CampaignCampaignEmailStatus, so convert between those two by name, not by integer.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CampaignCampaignDirectMailStatus
    _completed
    _execute
    _inProgress
    _notStarted
  End Enum

  ''' <summary>
  ''' Has _sent in place of _completed, so it starts at _execute = 0 and ends at _sent = 3.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CampaignCampaignEmailStatus
    _execute
    _inProgress
    _notStarted
    _sent
  End Enum

  ''' <summary>
  ''' Same members and numbering as CampaignCampaignDirectMailStatus, so an integer cast between
  ''' those two maps each member to the one of the same name while both lists stay unchanged.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CampaignCampaignEventStatus
    _completed
    _execute
    _inProgress
    _notStarted
  End Enum

  ''' <summary>
  ''' Values run from _directMail = 0 to _other = 3, so an unset field reads as _directMail.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CampaignChannelEventType
    _directMail
    _email
    _integration
    _other
  End Enum

  ''' <summary>
  ''' Eight outcomes valued in alphabetical order, from _bounced = 0 to _unsubscribed = 7; numeric
  ''' order is only declaration order.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CampaignResponseResponse
    _bounced
    _clickedThru
    _purchased
    _received
    _responded
    _sent
    _subscribed
    _unsubscribed
  End Enum

  ''' <summary>
  ''' Bound to the customers transactions namespace; _process = 0, _recordExternalEvent = 1 and
  ''' _saveOnly = 2, matching CashSaleHandlingMode member for member.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customers_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum CashRefundHandlingMode
    _process
    _recordExternalEvent
    _saveOnly
  End Enum

  ''' <summary>
  ''' Not alphabetical: _authorization = 0, _capture = 1, _sale = 2, _refund = 3, _credit = 4,
  ''' _refresh = 5 and _void = 6, the same order as CashSalePaymentOperation.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customers_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum CashRefundPaymentOperation
    _authorization
    _capture
    _sale
    _refund
    _credit
    _refresh
    _void
  End Enum

  ''' <summary>
  ''' Bound to the sales transactions namespace; a CashRefundHandlingMode value converts to this
  ''' type through its integer, for example _saveOnly = 2 in both.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum CashSaleHandlingMode
    _process
    _recordExternalEvent
    _saveOnly
  End Enum

  ''' <summary>
  ''' Same seven members in the same order as CashRefundPaymentOperation, so _void is 6 in both and
  ''' an unset field reads as _authorization.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum CashSalePaymentOperation
    _authorization
    _capture
    _sale
    _refund
    _credit
    _refresh
    _void
  End Enum

  ''' <summary>
  ''' _hold = 0, so an unset field reads as _hold; values run up to _ready = 3.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customers_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ChargeStage
    _hold
    _nonBillable
    _processed
    _ready
  End Enum

  ''' <summary>
  ''' _actual = 0 and _forecast = 1, so an unset field reads as _actual.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customers_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ChargeUse
    _actual
    _forecast
  End Enum

  ''' <summary>
  ''' _average = 0, _current = 1 and _historical = 2, so an unset field reads as _average.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ConsolidatedRate
    _average
    _current
    _historical
  End Enum

  ''' <summary>
  ''' 252 members in alphabetical order, valued 0 to 251: _afghanistan = 0, _unitedStates = 238 and
  ''' _zimbabwe = 251. Because each value is a position, adding or removing a member shifts every
  ''' later number, so integers stored outside the XML exchange would stop matching, while XML text
  ''' such as _germany stays the same.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum Country
    _afghanistan
    _alandIslands
    _albania
    _algeria
    _americanSamoa
    _andorra
    _angola
    _anguilla
    _antarctica
    _antiguaAndBarbuda
    _argentina
    _armenia
    _aruba
    _australia
    _austria
    _azerbaijan
    _bahamas
    _bahrain
    _bangladesh
    _barbados
    _belarus
    _belgium
    _belize
    _benin
    _bermuda
    _bhutan
    _boliviaPlurinationalStateOf
    _bonaireSintEustatiusAndSaba
    _bosniaAndHerzegovina
    _botswana
    _bouvetIsland
    _brazil
    _britishIndianOceanTerritory
    _bruneiDarussalam
    _bulgaria
    _burkinaFaso
    _burundi
    _caboVerde
    _cambodia
    _cameroon
    _canada
    _canaryIslands
    _caymanIslands
    _centralAfricanRepublic
    _ceutaAndMelilla
    _chad
    _chile
    _china
    _christmasIsland
    _cocosKeelingIslands
    _colombia
    _comoros
    _congo
    _congoTheDemocraticRepublicOfThe
    _cookIslands
    _costaRica
    _coteDIvoire
    _croatia
    _cuba
    _curacao
    _cyprus
    _czechia
    _denmark
    _djibouti
    _dominica
    _dominicanRepublic
    _ecuador
    _egypt
    _elSalvador
    _equatorialGuinea
    _eritrea
    _estonia
    _eswatini
    _ethiopia
    _falklandIslandsMalvinas
    _faroeIslands
    _fiji
    _finland
    _france
    _frenchGuiana
    _frenchPolynesia
    _frenchSouthernTerritories
    _gabon
    _gambia
    _georgia
    _germany
    _ghana
    _gibraltar
    _greece
    _greenland
    _grenada
    _guadeloupe
    _guam
    _guatemala
    _guernsey
    _guinea
    _guineaBissau
    _guyana
    _haiti
    _heardIslandAndMcdonaldIslands
    _holySee
    _honduras
    _hongKong
    _hungary
    _iceland
    _india
    _indonesia
    _iranIslamicRepublicOf
    _iraq
    _ireland
    _isleOfMan
    _israel
    _italy
    _jamaica
    _japan
    _jersey
    _jordan
    _kazakhstan
    _kenya
    _kiribati
    _koreaTheDemocraticPeoplesRepublicOf
    _koreaTheRepublicOf
    _kosovo
    _kuwait
    _kyrgyzstan
    _laoPeoplesDemocraticRepublic
    _latvia
    _lebanon
    _lesotho
    _liberia
    _libya
    _liechtenstein
    _lithuania
    _luxembourg
    _macao
    _madagascar
    _malawi
    _malaysia
    _maldives
    _mali
    _malta
    _marshallIslands
    _martinique
    _mauritania
    _mauritius
    _mayotte
    _mexico
    _micronesiaFederatedStatesOf
    _moldovaTheRepublicOf
    _monaco
    _mongolia
    _montenegro
    _montserrat
    _morocco
    _mozambique
    _myanmar
    _namibia
    _nauru
    _nepal
    _netherlands
    _newCaledonia
    _newZealand
    _nicaragua
    _niger
    _nigeria
    _niue
    _norfolkIsland
    _northernMarianaIslands
    _northMacedonia
    _norway
    _oman
    _pakistan
    _palau
    _palestineStateOf
    _panama
    _papuaNewGuinea
    _paraguay
    _peru
    _philippines
    _pitcairn
    _poland
    _portugal
    _puertoRico
    _qatar
    _reunion
    _romania
    _russianFederation
    _rwanda
    _saintBarthelemy
    _saintHelenaAscensionAndTristanDaCunha
    _saintKittsAndNevis
    _saintLucia
    _saintMartinFrenchPart
    _saintPierreAndMiquelon
    _saintVincentAndTheGrenadines
    _samoa
    _sanMarino
    _saoTomeAndPrincipe
    _saudiArabia
    _senegal
    _serbia
    _seychelles
    _sierraLeone
    _singapore
    _sintMaartenDutchPart
    _slovakia
    _slovenia
    _solomonIslands
    _somalia
    _southAfrica
    _southGeorgiaAndTheSouthSandwichIslands
    _southSudan
    _spain
    _sriLanka
    _sudan
    _suriname
    _svalbardAndJanMayen
    _sweden
    _switzerland
    _syrianArabRepublic
    _taiwan
    _tajikistan
    _tanzaniaTheUnitedRepublicOf
    _thailand
    _timorLeste
    _togo
    _tokelau
    _tonga
    _trinidadAndTobago
    _tunisia
    _turkiye
    _turkmenistan
    _turksAndCaicosIslands
    _tuvalu
    _uganda
    _ukraine
    _unitedArabEmirates
    _unitedKingdom
    _unitedStates
    _unitedStatesMinorOutlyingIslands
    _uruguay
    _uzbekistan
    _vanuatu
    _venezuelaBolivarianRepublicOf
    _vietNam
    _virginIslandsBritish
    _virginIslandsUS
    _wallisAndFutunaIslands
    _westernSahara
    _yemen
    _zambia
    _zimbabwe
  End Enum

  ''' <summary>
  ''' The numbers do not match the names: _two = 0 and _zero = 1, so CInt on a value gives its
  ''' position, not a digit count, and an unset field reads as _two.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CurrencyCurrencyPrecision
    _two
    _zero
  End Enum

  ''' <summary>
  ''' Four members, from _americaNewYork = 0 to _europeParis = 3; they are plain enum values, not
  ''' TimeZoneInfo identifiers, so mapping one to a time zone needs separate code.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CurrencyFxRateUpdateTimezone
    _americaNewYork
    _asiaMagadan
    _asiaTokyo
    _europeParis
  End Enum

End Namespace
