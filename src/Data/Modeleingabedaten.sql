-- Modeleingabedaten.sql: source of Data/Modeleingabedaten.sqlite, the input database that the
-- program reads from <exe folder>\Data\Modeleingabedaten.sqlite.
--
-- Build:  rm -f Modeleingabedaten.sqlite && sqlite3 Modeleingabedaten.sqlite < Modeleingabedaten.sql
--
-- All values are illustrative sample values chosen to fit the model in Lemna/ODE.vb, not
-- measured or published data.
--
-- The forms read rows by position and join tables on rowid, so:
--   * GrowthParameter rows 1..21 (rowid) must stay in this order; grid row i = rowid i+1.
--   * GrowthDatenbank row k (rowid) holds the values for GrowthParameter row k. It may hold only
--     Value0..ValueN columns: set n of GrowthDatenbank_Names (rowid n+1) is column Value{n}.
--   * TKParameter rows 1..8 must stay in this order.
--   * No table has an explicit key column; the implicit rowid is used (no AUTOINCREMENT, so
--     rowids restart at 1 after the Restore buttons empty a table).
--
-- Units follow the program's reports: time in d, concentrations in µg/L (nutrients in mg/L),
-- biomass in g dw/m², temperatures in °C, irradiance in kJ/(m² d). One frond is 0.1 biomass
-- units (the forms' default mass per frond), i.e. about 0.1 mg dry weight; AperBM and BMw2Bmd are
-- on the same scale, so that P * AperBM / BMw2Bmd (about 70 per cm, frond area per fresh volume)
-- turns the permeability P in cm/d into an uptake rate in 1/d.

-- Growth parameters shown in every GrowthGrid (SELECT Parameter, Value, Unit, Description).
CREATE TABLE GrowthParameter (
    Parameter   TEXT,
    Value       DOUBLE,
    Unit        TEXT,
    Description TEXT
);

INSERT INTO GrowthParameter (Parameter, Value, Unit, Description) VALUES
    ('MaxPhotoRate',       0.47,    '1/d',               'Maximum growth (photosynthesis) rate under optimal conditions; sample value'),
    ('RespRate',           0.05,    '1/d',               'Respiration (loss) rate at RefTemp; sample value'),
    ('MinTemp',            6,       '°C',                'Temperature below the optimum at which the temperature factor is 0.1; sample value'),
    ('MaxTemp',            38,      '°C',                'Temperature above the optimum at which the temperature factor is 0.1; sample value'),
    ('OptTemp',            25,      '°C',                'Optimum temperature (temperature factor 1); sample value'),
    ('RefTemp',            20,      '°C',                'Reference temperature of the respiration rate; sample value'),
    ('Q10',                2,       '-',                 'Increase of respiration per 10 °C; sample value'),
    ('RadiationIntensity', 15000,   'kJ/(m²d)',          'Irradiance used as the optimal/default light condition; sample value'),
    ('Slope',              0.1,     '-',                 'Constant term of the light factor f = Intercept * I + Slope (capped at 1); sample value'),
    ('Intercept',          0.00006, 'm²d/kJ',            'Irradiance coefficient of the light factor f = Intercept * I + Slope; sample value'),
    ('Phosphorus',         0.01,    'mg/L',              'Half-saturation concentration of phosphate; sample value'),
    ('Nitrogen',           0.05,    'mg/L',              'Half-saturation concentration of nitrate; sample value'),
    ('LimitDensity',       200,     'g dw/m²',           'Biomass at which crowding stops growth (factor 1 - B/LimitDensity); sample value'),
    ('InitialBiomass',     1.2,     'g dw/m²',           'Biomass at the start (12 fronds); sample value'),
    ('AperBM',             1,       'cm²/(g dw/m²)',     'Frond area per biomass, used for uptake and frond area; sample value'),
    ('MassperFrond',       0.1,     'g dw/m²',           'Biomass of one frond (fronds = biomass / MassperFrond); sample value'),
    ('BMw2Bmd',            0.014,   'g fw/(g dw/m²)',    'Fresh weight per biomass, used for the internal concentration; sample value'),
    ('a_p',                1,       '-',                 'Exponent of the phosphate limitation term; sample value'),
    ('KiP',                101,     'mg/L',              'Inhibition constant of phosphate; sample value'),
    ('a_N',                1,       '-',                 'Exponent of the nitrate limitation term; sample value'),
    ('KiN',                604,     'mg/L',              'Inhibition constant of nitrate; sample value');

-- Toxicokinetic-toxicodynamic parameters shown in every TKDataGrid, in the row order the forms
-- read them (Kpw, P, Emax, EC50int, b, kmet, k*, kdam). Values are those of sample substance A.
CREATE TABLE TKParameter (
    Parameter   TEXT,
    Value       DOUBLE,
    Unit        TEXT,
    Description TEXT
);

INSERT INTO TKParameter (Parameter, Value, Unit, Description) VALUES
    ('K_w:p',   3.5,  '-',    'Partition coefficient plant:water; sample value'),
    ('P',       0.04, 'cm/d', 'Permeability of the frond surface; sample value'),
    ('Emax',    1,    '-',    'Maximum effect on growth (0 to 1); sample value'),
    ('EC50int', 40,   'µg/L', 'Unbound internal concentration giving half the maximum effect; sample value'),
    ('b',       2,    '-',    'Slope (Hill coefficient) of the concentration-effect curve; sample value'),
    ('kmet',    0,    '1/d',  'Metabolic degradation rate (ODE.vb also subtracts it from growth); sample value'),
    ('k*',      1,    '-',    'Factor on the internal concentration in the uptake gradient; sample value'),
    ('kdam',    0.5,  '1/d',  'Damage rate constant, used only when damage is included; sample value');

-- Database of growth parameter sets: set n is column Value{n}, named by GrowthDatenbank_Names
-- rowid n+1. The program adds, copies and deletes Value columns itself.
CREATE TABLE GrowthDatenbank_Names (
    Names TEXT
);

INSERT INTO GrowthDatenbank_Names (Names) VALUES
    ('Lemna minor (sample values)'),
    ('Lemna gibba (sample values)');

CREATE TABLE GrowthDatenbank (
    Value0 DOUBLE NOT NULL DEFAULT 0,
    Value1 DOUBLE NOT NULL DEFAULT 0
);

-- One row per GrowthParameter row, in the same order.
INSERT INTO GrowthDatenbank (Value0, Value1) VALUES
    (0.47,    0.52),     -- MaxPhotoRate
    (0.05,    0.05),     -- RespRate
    (6,       8),        -- MinTemp
    (38,      40),       -- MaxTemp
    (25,      27),       -- OptTemp
    (20,      20),       -- RefTemp
    (2,       2),        -- Q10
    (15000,   15000),    -- RadiationIntensity
    (0.1,     0.1),      -- Slope
    (0.00006, 0.00006),  -- Intercept
    (0.01,    0.01),     -- Phosphorus
    (0.05,    0.05),     -- Nitrogen
    (200,     250),      -- LimitDensity
    (1.2,     1.8),      -- InitialBiomass
    (1,       0.8),      -- AperBM
    (0.1,     0.15),     -- MassperFrond
    (0.014,   0.02),     -- BMw2Bmd
    (1,       1),        -- a_p
    (101,     101),      -- KiP
    (1,       1),        -- a_N
    (604,     604);      -- KiN

-- Backups used by "Restore Database" in GrowthDataEinlesen.vb. Its restore batch recreates
-- GrowthDatenbank with the single column Value0 and fills it with
-- "INSERT INTO GrowthDatenbank SELECT Value0 FROM GrowthDatenbank_Sicherung". So the backup holds
-- the default set (Value0) and its name.
CREATE TABLE GrowthDatenbank_Names_Sicherung (
    Names TEXT
);

INSERT INTO GrowthDatenbank_Names_Sicherung (Names)
    SELECT Names FROM GrowthDatenbank_Names WHERE rowid = 1;

CREATE TABLE GrowthDatenbank_Sicherung (
    Value0 DOUBLE NOT NULL DEFAULT 0
);

INSERT INTO GrowthDatenbank_Sicherung (Value0)
    SELECT Value0 FROM GrowthDatenbank ORDER BY rowid;

-- Database of substance parameter sets, columns in the order the forms read them.
CREATE TABLE TKTDDatenbank (
    Substance TEXT,
    k_pw      DOUBLE,
    P         DOUBLE,
    Emax      DOUBLE,
    EC50int   DOUBLE,
    b         DOUBLE,
    kmet      DOUBLE,
    kstar     DOUBLE,
    kdam      DOUBLE,
    Reference TEXT
);

INSERT INTO TKTDDatenbank (Substance, k_pw, P, Emax, EC50int, b, kmet, kstar, kdam, Reference) VALUES
    ('Sample substance A (photosynthesis inhibitor type)', 3.5, 0.04,  1,    40,  2,   0, 1, 0.5, 'Illustrative sample values, not from a study'),
    ('Sample substance B (ALS inhibitor type)',            0.8, 0.009, 0.95, 0.5, 1.2, 0, 1, 0.3, 'Illustrative sample values, not from a study');

-- Backup used by "Restore" in PredictionForm.LoadAndDatabase.vb (INSERT INTO TKTDDatenbank SELECT * FROM ...),
-- so it has the same columns in the same order.
CREATE TABLE TKTDDatenbank_Sicherung (
    Substance TEXT,
    k_pw      DOUBLE,
    P         DOUBLE,
    Emax      DOUBLE,
    EC50int   DOUBLE,
    b         DOUBLE,
    kmet      DOUBLE,
    kstar     DOUBLE,
    kdam      DOUBLE,
    Reference TEXT
);

INSERT INTO TKTDDatenbank_Sicherung SELECT * FROM TKTDDatenbank ORDER BY rowid;

-- Experimental data sets for calibration and validation. The data of the data set in grid/list
-- position n (0-based) is table Calibration_data{n}; the program creates missing ones.
CREATE TABLE Calibration_properties (
    TestItem    TEXT,
    TestSpecies TEXT,
    Endpoint    TEXT,
    NumberTimes INTEGER,
    NumberConc  INTEGER,
    Reference   TEXT
);

INSERT INTO Calibration_properties (TestItem, TestSpecies, Endpoint, NumberTimes, NumberConc, Reference) VALUES
    ('Sample substance A', 'Lemna minor', 'Frond number', 4, 5,
     'Synthetic example: model output for the Lemna minor sample set and sample substance A, rounded; not measured');

-- Same columns as CalibrationForm2.vb and ExpDataEinlesenForm.vb create: TIME in d, then per
-- treatment its concentration (µg/L) and frond number.
CREATE TABLE Calibration_data0 (
    TIME INTEGER,
    Conc0 DOUBLE, Number0 INTEGER,
    Conc1 DOUBLE, Number1 INTEGER,
    Conc2 DOUBLE, Number2 INTEGER,
    Conc3 DOUBLE, Number3 INTEGER,
    Conc4 DOUBLE, Number4 INTEGER
);

INSERT INTO Calibration_data0 VALUES
    (0, 0,  12, 10,  12, 30,  12, 100, 12, 300, 12),
    (3, 0,  42, 10,  41, 30,  35, 100, 18, 300, 12),
    (5, 0,  98, 10,  93, 30,  66, 100, 18, 300, 11),
    (7, 0, 226, 10, 210, 30, 123, 100, 19, 300, 10);

-- Release history shown by MoLePo/ReleaseForm.vb (all text: the form concatenates the values).
CREATE TABLE Version (
    Date    TEXT,
    Version TEXT,
    Note    TEXT
);

INSERT INTO Version (Date, Version, Note) VALUES
    ('18.02.2019', 'Version 1.0', 'Input database rebuilt from Data/Modeleingabedaten.sql with sample values.');

-- Target of Form41.vb's "Insert" (GUTS-SD parameters). Its names contain "-", so SQL must quote
-- them. Starts empty.
CREATE TABLE Modelparameter (
    Substance             TEXT,
    Species               TEXT,
    "GUTS-SD_k_d"         DOUBLE,
    "GUTS-SD_killingrate" DOUBLE,
    "GUTS-SD_threshold"   DOUBLE,
    Reference             TEXT
);
