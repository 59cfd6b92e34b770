-- The tables of the client list and the company-video add page, with sample rows.
-- The start command makes App_Data/Travel.db from this file when there is none.

CREATE TABLE Company (CompanyID INTEGER PRIMARY KEY, CompanyName TEXT NOT NULL);
CREATE TABLE VideoType (TypeID INTEGER PRIMARY KEY, TypeName TEXT NOT NULL);
CREATE TABLE Language (LanguageID INTEGER PRIMARY KEY, LanguageName TEXT NOT NULL);

CREATE TABLE Client (
	ClientID INTEGER PRIMARY KEY,
	CompanyID INTEGER NOT NULL,
	RegisteredFromApplicationID INTEGER,
	ClientName TEXT NOT NULL,
	ClientCityID INTEGER,
	ClientMail TEXT,
	RegisterDate DATETIME,
	UserID INTEGER
);

CREATE TABLE CompanyVideos (
	VideoID INTEGER PRIMARY KEY,
	CompanyID INTEGER NOT NULL,
	TypeID INTEGER NOT NULL,
	LanguageID INTEGER NOT NULL,
	VideoURL TEXT NOT NULL,
	Sort INTEGER NOT NULL,
	Show INTEGER NOT NULL DEFAULT 0
);

INSERT INTO Company VALUES (1, 'Blue Sky Tours'), (2, 'Nile Cruises'), (3, 'Alpine Travel');
INSERT INTO VideoType VALUES (1, 'Promotion'), (2, 'Destination guide');
INSERT INTO Language VALUES (1, 'English'), (2, 'Arabic'), (3, 'German');

INSERT INTO Client VALUES
	(1, 1, 1, 'Mona Hassan', 10, 'mona@example.com', '2024-03-05 10:20:00', 3),
	(2, 2, 2, 'Carl Berg', 12, 'carl@example.com', '2024-05-17 08:00:00', 1),
	(3, 1, 1, 'Aisha Karim', 10, 'aisha@example.com', '2024-07-01 14:45:00', 2),
	(4, 3, 2, 'Ernst Vogel', 14, 'ernst@example.com', '2025-01-09 09:30:00', 1),
	(5, 2, 1, 'Bianca Rossi', 12, 'bianca@example.com', '2025-02-20 16:10:00', 4);

INSERT INTO CompanyVideos VALUES (1, 1, 1, 1, 'https://videos.example.com/blue-sky.mp4', 1, 1);
