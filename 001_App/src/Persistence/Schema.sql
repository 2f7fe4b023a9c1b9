CREATE TABLE tabUser (id INTEGER PRIMARY KEY, [User] TEXT);
CREATE TABLE tabSubject (id INTEGER PRIMARY KEY, Subject TEXT, [User] INT);
CREATE TABLE tabLesson (id INTEGER PRIMARY KEY, Lesson TEXT, Subject INT);
CREATE TABLE tabCard (id INTEGER PRIMARY KEY, Lesson INT, Question TEXT, Answer TEXT, rtfQuestion BLOB, rtfAnswer BLOB, [Level] INT, LastDate TEXT, NextDate TEXT, Reverse INT, PicOwner INT, SoundOwner INT, MediaFileQuestion TEXT, MediaFileAnswer TEXT, PictureFileQuestion TEXT, PictureFileAnswer TEXT, Repetition INT, Uncorrect INT, ModifycationDate TEXT, ContentId TEXT, LicenceId INT, BandId INT, OriginDate TEXT);
CREATE TABLE tabStatistic (id INTEGER PRIMARY KEY, UserId INT, StartTime TEXT, EndTime TEXT, LevelBeginAvg INT, LevelEndAvg INT, LearnDuration INT, NumOfCardsLearned INT, NumOfKnownCards INT, NumOfWrongCards INT, NewCards INT, NewLessons INT, NewSubjects INT, LearnedSubjects INT, LearnedLessons INT, TestType INT, NumOfRightCards INT);
