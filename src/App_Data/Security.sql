CREATE TABLE Users (
    LoginName TEXT PRIMARY KEY,
    Password TEXT,
    PasswordQuestion TEXT NOT NULL,
    PasswordAnswer TEXT,
    IsLockedOut INTEGER NOT NULL DEFAULT 0,
    Ticket TEXT
);
