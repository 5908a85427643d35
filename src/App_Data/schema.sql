-- The navigation page's database (SQLite). The start command creates App_Data/passwords.db from this file
-- when it is absent.

-- Password lists and folders. ParentListID 0 is the top of the tree (Passwords Home).
CREATE TABLE PasswordLists (
    PasswordListID INTEGER PRIMARY KEY,
    ParentListID INTEGER NOT NULL DEFAULT 0,
    PasswordList TEXT NOT NULL,
    Folder BIT NOT NULL DEFAULT 0,
    PrivatePasswordList BIT NOT NULL DEFAULT 0,
    ManualFolderPermissions BIT NOT NULL DEFAULT 0,
    PropagatePermissions BIT NOT NULL DEFAULT 0,
    PreventDragDrop BIT NOT NULL DEFAULT 0,
    SiteID INTEGER NOT NULL DEFAULT 0,
    ImageFileName TEXT NOT NULL DEFAULT ''
);

-- Each user's permission on a list or folder: A (admin), M (modify), V (view) or G.
CREATE TABLE PasswordListPermissions (
    UserID TEXT NOT NULL,
    PasswordListID INTEGER NOT NULL,
    Permissions TEXT NOT NULL,
    PRIMARY KEY (UserID, PasswordListID)
);

-- Per user and list: the saved expanded state of a folder (NULL when none is saved) and the favourite flag.
CREATE TABLE UserPasswordListSettings (
    UserID TEXT NOT NULL,
    PasswordListID INTEGER NOT NULL,
    Expanded BIT,
    Favorite BIT NOT NULL DEFAULT 0,
    PRIMARY KEY (UserID, PasswordListID)
);

-- The features each user may use, by name.
CREATE TABLE FeatureAccess (
    UserID TEXT NOT NULL,
    Feature TEXT NOT NULL,
    PRIMARY KEY (UserID, Feature)
);

-- Site settings by name; 'CSSStyling' holds the styles written into the page's head.
CREATE TABLE Settings (
    Name TEXT PRIMARY KEY,
    Value TEXT NOT NULL
);
