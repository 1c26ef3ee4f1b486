-- The site's store. Applied by MinoLix.Web.DataStore; creates only the tables that are missing.
CREATE TABLE IF NOT EXISTS Users (
    UniqueIdentifierID INTEGER PRIMARY KEY AUTOINCREMENT,
    UserID TEXT NOT NULL UNIQUE,
    EmailAddress TEXT NOT NULL UNIQUE COLLATE NOCASE,
    Password TEXT NOT NULL,
    FirstName TEXT NOT NULL,
    LastName TEXT NOT NULL,
    SecurityQuestion TEXT NOT NULL,
    SecurityQuestionAnswer TEXT NOT NULL,
    Status INTEGER NOT NULL,
    -- The profile's cart, 0 when none.
    CartID INTEGER NOT NULL DEFAULT 0
);

-- What Step 1 saved with each cart.
CREATE TABLE IF NOT EXISTS Carts (
    CartID INTEGER PRIMARY KEY
);
