/* Stand-in for the licence DLL btm64si.dll: no licence server is here, so every call refuses. */

int sEnviromentInitialize(const char *programId, const char *trialOnly, const char *target, const char *useDay) { return 0; }

int swRegularLicenseCheck2(const char *programId) { return 0; }

int sShowCountDownDialog(const char *programId, const char *mode) { return 0; }

int sReturnLicense(const char *programId) { return 0; }
