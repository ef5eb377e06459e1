CREATE TABLE [Licenses] (
    [LicenseID] INTEGER PRIMARY KEY,
    [LicenseType] NVARCHAR(50),
    [RegistrationName] NVARCHAR(255),
    [NoLicenses] NVARCHAR(20),
    [SupportExpires] NVARCHAR(50),
    [RegistrationKey] NVARCHAR(500)
);

CREATE TABLE [SystemSettings] (
    [Version] NVARCHAR(20),
    [BuildNo] NVARCHAR(20),
    [MobileBuildNo] NVARCHAR(20),
    [InitialisationVector] NVARCHAR(100)
);
