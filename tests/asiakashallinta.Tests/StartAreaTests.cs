// Draft (helper D): the start, licence, backup, login and opening-hours jobs, through the program's
// own classes. The test project itself comes once 001 compiles as a whole.
using System;
using System.IO;
using System.Linq;
using asiakashallinta;
using Xunit;

public class StartAreaTests
{
    [Fact]
    public void AnInvalidLicenceCodeIsRefusedAndTheDemoLimitsStay()
    {
        string koodi = "11311111111-ABCD1EFGH-0000-1234";
        Assert.False(LicenseForm.ValidateLicense(koodi, true));
        Assert.True(LicenseForm.IsDemo);
        Assert.False(LicenseForm.Brivavik2011);
        Assert.Equal(1, LicenseForm.BranchCount);
        Assert.False(LicenseForm.AllowOnline);
    }

    [Fact]
    public void AnEncryptedBackupDecryptsBackToTheSameBytes()
    {
        string lahde = Path.GetTempFileName(), salattu = lahde + ".dat", purettu = lahde + ".db";
        byte[] data = Enumerable.Range(0, 5000).Select(i => (byte)(i * 7)).ToArray();
        File.WriteAllBytes(lahde, data);
        new BackupManager("brivavik1234").EncryptFile(lahde, salattu);
        Assert.NotEqual(data, File.ReadAllBytes(salattu));
        new BackupManager("brivavik1234").DecryptFile(salattu, purettu);
        Assert.Equal(data, File.ReadAllBytes(purettu));
    }

    [Fact]
    public void AnEmployeeLogsInWithTheHashedPasswordOnly()
    {
        EmployeeRepository dao = ServiceFactory.GetEmployeeRepository();
        Tyontekija t = new Tyontekija();
        t.Etunimi = "Testi"; t.Sukunimi = "Tekija"; t.Kayttajatunnus = "ttekija";
        t.Salasana = AppUtilities.kryptaaSalasana("salainen");
        t.Tyosuhde_alku = DateTime.Today; t.Tyosuhde_loppu = DateTime.Today.AddYears(1);
        dao.tallenna(t);
        Assert.NotNull(dao.kirjauduSisaan("ttekija", AppUtilities.kryptaaSalasana("salainen")));
        Assert.Null(dao.kirjauduSisaan("ttekija", AppUtilities.kryptaaSalasana("vaara")));
        Assert.Null(dao.kirjauduSisaan("ttekija", "salainen"));
    }

    [Fact]
    public void SavingASitesFirstOpeningHoursLeavesThemInForce()
    {
        IOpeningHoursService dao = ServiceFactory.Aukiolot();
        Aukiolo a = new Aukiolo();
        a.Toimipiste_id = 4711;
        dao.tallenna(a);
        Assert.Single(dao.annaKaikki().Where(x => x.Toimipiste_id == 4711 && x.Poistettu == 0));
        Aukiolo b = new Aukiolo();
        b.Toimipiste_id = 4711;
        int uusi = dao.tallenna(b);
        var voimassa = dao.annaKaikki().Where(x => x.Toimipiste_id == 4711 && x.Poistettu == 0).ToList();
        Assert.Single(voimassa);
        Assert.Equal(uusi, voimassa[0].Aukiolo_id);
    }
}
