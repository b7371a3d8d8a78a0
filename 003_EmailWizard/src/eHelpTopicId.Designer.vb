Public Enum eHelpTopicId
    NO_TOPIC_ID = -999    'Shows no topic id, but does show a crystal ball

    Index = -2
    TableOfContents = -1

    'Chapter 100 'Introduction
    Introduction = 1   'Home Page
    LicenseAgreement = 10
    Abbreviations = 11
    Options = 12
    FeaturesEnabledDisabledList = 13

    'Chapter 200 - System
    SystemPower = 100
    ComponentPowerFlow = 101
    SystemSupplyPower = 102
    ConfigurePower_Sample2Power = 103
    GuidelinesForSizingCablesFiltersAndFuses = 104
    'EnergyCostModel - Energy Cost Model
    EnergyCostModel = 105
    EnergyCostAndPowerFlow = 106
    ProjectCostComparison = 107
    SupplyPeakPowerOptimization = 108
    KineticBuffer = 109

    'Chapter 300 - Drive Mechanics
    DriveMechanics = 200
    Rotary = 201
    BeltAndPulley = 202
    Conveyor = 203  'Also used for Hygienic Conveyor
    DualStageConveyor = 204
    BallScrew = 205
    RackAndPinion = 206
    DualStageRackAndConveyor = 207
    PinRoller = 208
    LinearMotor = 209   'Linear Drive Mechanict
    WinderCentreDriven = 210
    WinderSurfaceDriven = 211
    SliderCrank = 212
    LinearLoadForLinearActuator = 213
    LinearLoadForMotorLinearActuator = 214
    RackAndGearboxPinion = 215
    PressureAndFlowLoadForPump = 216
    PressureAndFlowLoadForMotorCouplingPump = 217
    Cart = 218
    LinearBeltActuator = 219
    CamRotary = 220


    RackAndPinionForceVsSpeed = 250
    RackAndGearboxPinionForceVsSpeed = 251
    IsoToleranceGrades = 252
    BallScrewForceVsSpeed = 253
    ConveyorForceVsSpeed = 254   'Also used for Hygienic Conveyor


    'Chapter 400/Motion Profile
    MotionProfile = 301
    Sequence = 302
    Move = 303
    Segment = 304
    LoadFormula = 305
    ThrustTorqueTypeFormulaProportionalToSpeedOnly = 306
    ConfigureProfiles = 307
    SequenceSplitSegment = 308   'Sequence spliting a segment into 2 seg.
    PressureAndFlowSplitSegment = 309     'Split the pressure and flow segment into two segments
    PowerVsTimeSplitSegment = 310
    ImportSequence = 320
    ExportSequence = 321
    ImportTrace = 322
    Optimizer = 340
    OptimizerConstraints = 341
    CurveFitting = 342
    PositionBasedLoad = 343
    PayloadAndThrust = 344
    SequenceShaftLoads = 345 'remove from sorting
    InsertSmoothingSegments = 346

    Transformation = 400
    TransformationTorqueVsRpm = 401

    'Chapter 500 Gearbox
    Gearbox = 501
    GearboxTorqueVsRpm = 502
    GearboxLimits = 503
    GearboxNominalTorqueCalculationTypes = 504
    GearboxLifeCalculation = 505
    ShaftLoads = 506
    GearboxRecommendedMinResonanceFreq = 507
    GearboxEfficiencyVsRpm = 508
    GearboxRecommendedFreq = 509

    'Chapter 600 - Drive and Motor
    DriveAndMotor = 600
    DriveLayout = 601
    MotorTorqueVsRpm = 602
    MotorTorqueVsCurrent = 603
    LinearMotorForceVsSpeed = 604
    LinearMotorForceVsCurrent = 605
    Environment = 606
    RotaryMotorLimits = 607
    LinearMotorLimits = 608
    InverterLimitsForRotaryMotors = 609
    InverterLimitsForLinearMotors = 610
    OverloadMonitoring = 611
    GearMotorTorqueVsRpm = 612
    RotaryMotor = 613
    RotaryMotorBrake = 614
    FieldWeakening = 615


    'Chapter Database
    DatabaseUpdates = 701
    DatabaseProductSelection = 710
    DatabaseAddEditProduct = 711

    'Chapter Customer Vendor Database
    DatabaseVendors = 750
    DatabaseVendorProtectedProductData = 751

    'Chapter Customer Vendor Filters
    DatabaseFilters = 760
    DatabaseVendorFilterForTwoPumps = 761


    'Chapter 800 - Infeed Modules
    InfeedModule = 900
    InfeedModuleLimits = 901
    InfeedDCBusMaxCapacitance = 902

    'Bleeder Modules Chapter 900
    BleederModule = 920
    BleederModuleLimits = 921

    'Capacitor Module Chapter 1000
    CapacitorModule = 940

    ShockAbsorber = 960
    ShockAbsorberInfo = 961

    'Chapter 1100 - Analysis Tools
    AnalysisTools = 1000
    RatioAnalysis = 1001
    InertiaAndThrustBreakdown = 1002
    BusDischarge = 1003

    'Chapter 1200 - Tools
    InertiaMassCalculator = 1100
    Print = 1101
    ProjectNotes = 1102
    VersionMode = 1103
    FormulaTester = 1104

    'Chapter 1300 Applications/Templates
    Templates = 1200
    RotaryKnife = 1201
    FlyingShear = 1202
    CutToLength = 1203


    'Chapter 1400 System Check
    SystemCheck = 1300


    'Chapter 1500 Wizard
    Wizard = 1400

    'Chapter 1700 Manage Axes
    ManageAxes = 1500


    'Linear Actuator
    LinearActuator = 1601
    LinearActuatorForceVsSpeed = 1602
    MotorLinearActuatorForceVsSpeed = 1603
    LinearActuatorLimits = 1604
    LinearBeltActuatorForceVsSpeed = 1621

    MainForm = 1700
    CycleTime = 1701

    'Chapter 1800  Pump
    Pump = 1801
    PumpFlowVsPressure = 1802
    MotorCouplingPumpFlowVsPressure = 1803
    PumpLimits = 1804
    PressureAndFlowSequence = 1805
    PressureAndFlowSegment = 1806


    'Energy Storage System
    EnergyStorageSolution = 1900
    SupplyBackupPowerMode = 1901

    'Chapter 2000 DB Utility
    DatabaseUtilityIntroduction = 2000
    DatabaseUtilityImport = 2001
    DatabaseUtilityDelete = 2002
    DatabaseUtilityCompact = 2003

    'Master Follower
    MasterFollower = 2100
    OptimizerMasterFollower = 2150

    'Auxliary Power Module
    AuxliaryPowerModule = 2200

    'Power Vs. Time
    PowerVsTimeSequence = 2201
    PowerVsTimeSegment = 2202
End Enum
