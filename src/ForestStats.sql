-- ForestStats database schema and seed data: sqlite3 ForestStats.db < ForestStats.sql
CREATE TABLE Surveyor (ID INTEGER PRIMARY KEY, LastName TEXT NOT NULL DEFAULT '', FirstName TEXT NOT NULL DEFAULT '', AddressLine1 TEXT NOT NULL DEFAULT '', AddressLine2 TEXT NOT NULL DEFAULT '', City TEXT NOT NULL DEFAULT '', State TEXT NOT NULL DEFAULT '', PostalCode TEXT NOT NULL DEFAULT '', Phone TEXT NOT NULL DEFAULT '', EMailAddress TEXT NOT NULL DEFAULT '');
CREATE TABLE Version (Version TEXT NOT NULL DEFAULT '', Updated TEXT NOT NULL DEFAULT '');
CREATE TABLE States (Abbreviation TEXT NOT NULL DEFAULT '' PRIMARY KEY, Name TEXT NOT NULL DEFAULT '', USA INTEGER NOT NULL DEFAULT 0);
CREATE TABLE Species (Code TEXT NOT NULL DEFAULT '' PRIMARY KEY, Description TEXT NOT NULL DEFAULT '', TaperFactor INTEGER NOT NULL DEFAULT 78);
CREATE TABLE UnitOfMeasure (ID INTEGER PRIMARY KEY, FormulaCode INTEGER NOT NULL DEFAULT 1, Metric INTEGER NOT NULL DEFAULT 0);
CREATE TABLE UnitOfMeasureUserDefined (StandingTree INTEGER NOT NULL DEFAULT 0, DBH INTEGER NOT NULL DEFAULT 0, Length REAL NOT NULL DEFAULT 0, Volume INTEGER NOT NULL DEFAULT 0);
CREATE TABLE UnitOfMeasureUserDefinedDisplay (SixteenFt INTEGER NOT NULL DEFAULT 0, DisplayName TEXT NOT NULL DEFAULT '');
CREATE TABLE TreeClasses (ClassID TEXT NOT NULL DEFAULT '' PRIMARY KEY, Description TEXT NOT NULL DEFAULT '', DeductionPercentage REAL NOT NULL DEFAULT 0, Timber INTEGER NOT NULL DEFAULT 0);
CREATE TABLE Prisms (PrismFactor INTEGER PRIMARY KEY, PlotRadius REAL NOT NULL DEFAULT 0);
CREATE TABLE Slopes (Slope INTEGER PRIMARY KEY, Factor REAL NOT NULL DEFAULT 1);
CREATE TABLE Practices (PracticeID INTEGER PRIMARY KEY AUTOINCREMENT, Practice TEXT NOT NULL DEFAULT '');
CREATE TABLE LandOwners (Name TEXT NOT NULL DEFAULT '', AddressLine1 TEXT NOT NULL DEFAULT '', AddressLine2 TEXT NOT NULL DEFAULT '', City TEXT NOT NULL DEFAULT '', State TEXT NOT NULL DEFAULT '', PostalCode TEXT NOT NULL DEFAULT '', Phone TEXT NOT NULL DEFAULT '', EMailAddress TEXT NOT NULL DEFAULT '', Created TEXT NOT NULL DEFAULT '', LastUpdate TEXT NOT NULL DEFAULT '');
CREATE TABLE Properties (Description TEXT NOT NULL DEFAULT '', Section TEXT NOT NULL DEFAULT '', Township TEXT NOT NULL DEFAULT '', County TEXT NOT NULL DEFAULT '', LandOwner TEXT NOT NULL DEFAULT '', Created TEXT NOT NULL DEFAULT '', LastUpdate TEXT NOT NULL DEFAULT '', Range TEXT NOT NULL DEFAULT '', State TEXT NOT NULL DEFAULT '', Timber INTEGER NOT NULL DEFAULT 0);
CREATE TABLE Stands (Description TEXT NOT NULL DEFAULT '', Acreage REAL NOT NULL DEFAULT 0, ReadingDate TEXT NOT NULL DEFAULT '', PrismFactor INTEGER NOT NULL DEFAULT 0, Slope INTEGER NOT NULL DEFAULT 0, GPS TEXT NOT NULL DEFAULT '', Created TEXT NOT NULL DEFAULT '', LastUpdate TEXT NOT NULL DEFAULT '', Property TEXT NOT NULL DEFAULT '', StandingTree INTEGER NOT NULL DEFAULT 0, Name TEXT NOT NULL DEFAULT '', PracticeID INTEGER NOT NULL DEFAULT 0, PracticeYear TEXT NOT NULL DEFAULT '');
CREATE TABLE Plots (Notes TEXT NOT NULL DEFAULT '', Stand TEXT NOT NULL DEFAULT '', Created TEXT NOT NULL DEFAULT '', LastUpdate TEXT NOT NULL DEFAULT '');
CREATE TABLE Trees (SpeciesCode TEXT NOT NULL DEFAULT '', ClassID TEXT NOT NULL DEFAULT '', DBH INTEGER NOT NULL DEFAULT 0, Length REAL NOT NULL DEFAULT 0, TenYear TEXT NOT NULL DEFAULT '', Quantity INTEGER NOT NULL DEFAULT 0, TaperFactor INTEGER NOT NULL DEFAULT 78, Plot TEXT NOT NULL DEFAULT '', Created TEXT NOT NULL DEFAULT '', LastUpdate TEXT NOT NULL DEFAULT '', TreeID INTEGER NOT NULL DEFAULT 0);
CREATE TABLE TreesCalc (Created TEXT NOT NULL DEFAULT '', TreeID INTEGER NOT NULL DEFAULT 0, TreeCount REAL NOT NULL DEFAULT 0, BasalArea REAL NOT NULL DEFAULT 0, Volume REAL NOT NULL DEFAULT 0, NumberOfPlots INTEGER NOT NULL DEFAULT 0, TwoInchDiameter INTEGER NOT NULL DEFAULT 0, AveDiameterBySpecies REAL NOT NULL DEFAULT 0, AveDiameterByClass REAL NOT NULL DEFAULT 0, AveDiameterByClassSpecies REAL NOT NULL DEFAULT 0, Weighted REAL NOT NULL DEFAULT 0, TotalNo REAL NOT NULL DEFAULT 0, TotalNoByClass REAL NOT NULL DEFAULT 0);
CREATE TABLE TreesCalcTimber (Created TEXT NOT NULL DEFAULT '', TreeID INTEGER NOT NULL DEFAULT 0, ClassID TEXT NOT NULL DEFAULT '', Split REAL NOT NULL DEFAULT 0, Volume REAL NOT NULL DEFAULT 0, TreeVolume REAL NOT NULL DEFAULT 0);
CREATE TABLE CurrentSelection (LandOwner TEXT NOT NULL DEFAULT '', Property TEXT NOT NULL DEFAULT '', Stand TEXT NOT NULL DEFAULT '', Plot TEXT NOT NULL DEFAULT '', Tree TEXT NOT NULL DEFAULT '');
CREATE TABLE License (ID INTEGER PRIMARY KEY, Keycode TEXT NOT NULL DEFAULT '', Resolution TEXT NOT NULL DEFAULT '', Location TEXT NOT NULL DEFAULT '');
CREATE TABLE EULA (Accepted TEXT NOT NULL DEFAULT '');
CREATE TABLE PrincipalMeridian (State TEXT NOT NULL DEFAULT '', County TEXT NOT NULL DEFAULT '', Township TEXT NOT NULL DEFAULT '', Range TEXT NOT NULL DEFAULT '');
INSERT INTO Version (Version, Updated) VALUES ('1.000', '2026-12-15');
INSERT INTO UnitOfMeasure (ID, FormulaCode, Metric) VALUES (1, 1, 0);
INSERT INTO States (Abbreviation, Name, USA) VALUES
('AL','Alabama',1),('AK','Alaska',1),('AZ','Arizona',1),('AR','Arkansas',1),('CA','California',1),('CO','Colorado',1),
('CT','Connecticut',1),('DE','Delaware',1),('DC','District of Columbia',1),('FL','Florida',1),('GA','Georgia',1),('HI','Hawaii',1),
('ID','Idaho',1),('IL','Illinois',1),('IN','Indiana',1),('IA','Iowa',1),('KS','Kansas',1),('KY','Kentucky',1),
('LA','Louisiana',1),('ME','Maine',1),('MD','Maryland',1),('MA','Massachusetts',1),('MI','Michigan',1),('MN','Minnesota',1),
('MS','Mississippi',1),('MO','Missouri',1),('MT','Montana',1),('NE','Nebraska',1),('NV','Nevada',1),('NH','New Hampshire',1),
('NJ','New Jersey',1),('NM','New Mexico',1),('NY','New York',1),('NC','North Carolina',1),('ND','North Dakota',1),('OH','Ohio',1),
('OK','Oklahoma',1),('OR','Oregon',1),('PA','Pennsylvania',1),('RI','Rhode Island',1),('SC','South Carolina',1),('SD','South Dakota',1),
('TN','Tennessee',1),('TX','Texas',1),('UT','Utah',1),('VT','Vermont',1),('VA','Virginia',1),('WA','Washington',1),
('WV','West Virginia',1),('WI','Wisconsin',1),('WY','Wyoming',1),
('AB','Alberta',0),('BC','British Columbia',0),('MB','Manitoba',0),('NB','New Brunswick',0),('NL','Newfoundland and Labrador',0),
('NS','Nova Scotia',0),('NT','Northwest Territories',0),('NU','Nunavut',0),('ON','Ontario',0),('PE','Prince Edward Island',0),
('QC','Quebec',0),('SK','Saskatchewan',0),('YT','Yukon',0);
INSERT INTO Species (Code, Description, TaperFactor) VALUES
('BC','Black Cherry',80),('BW','Black Walnut',78),('DF','Douglas-fir',80),('HIC','Hickory',78),('LOB','Loblolly Pine',80),
('RM','Red Maple',78),('RO','Northern Red Oak',80),('SM','Sugar Maple',79),('WA','White Ash',80),('WO','White Oak',79),
('WP','Eastern White Pine',81),('YP','Yellow-Poplar',82);
INSERT INTO TreeClasses (ClassID, Description, DeductionPercentage, Timber) VALUES
('1','Grade 1 - sound, clear butt log',0,0),('2','Grade 2 - minor defect',10,0),('3','Grade 3 - moderate defect',25,0),
('R','Rough - heavy rot or crook',50,0),('V','Veneer log',0,1),('S','Sawlog',5,1),('P','Pallet/tie log',15,1);
INSERT INTO Prisms (PrismFactor, PlotRadius) VALUES
(5,3.889),(10,2.75),(15,2.245),(20,1.944),(25,1.739),(30,1.588),(40,1.375),(50,1.23),(60,1.123);
INSERT INTO Slopes (Slope, Factor) VALUES
(0,1.0),(5,1.001),(10,1.005),(15,1.011),(20,1.02),(25,1.031),(30,1.044),(35,1.059),(40,1.077),(45,1.097),(50,1.118),
(55,1.141),(60,1.166),(65,1.193),(70,1.221),(75,1.25),(80,1.281),(85,1.312),(90,1.345),(95,1.379),(100,1.414);
