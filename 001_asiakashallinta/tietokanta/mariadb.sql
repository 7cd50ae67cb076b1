-- Schema of the server database (MySQL/MariaDB) for online mode: the same tables and columns as the
-- local database. The server keeps aikatunniste, the time of the last change, itself.

CREATE TABLE IF NOT EXISTS `arviot` (
  `arvio_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `asiakas_id` INT NULL,
  `paivamaara` DATETIME NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `tyontekija_id` INT NULL,
  `asiakasryhma_id` INT NULL,
  `teksti1` TEXT NULL,
  `teksti2` TEXT NULL,
  `teksti3` TEXT NULL,
  `teksti4` TEXT NULL,
  `teksti5` TEXT NULL,
  `teksti6` TEXT NULL,
  `teksti7` VARCHAR(250) NULL,
  `teksti8` VARCHAR(250) NULL,
  `teksti9` VARCHAR(250) NULL,
  `teksti10` VARCHAR(250) NULL,
  `teksti11` VARCHAR(250) NULL,
  `teksti12` VARCHAR(250) NULL,
  `teksti13` VARCHAR(250) NULL,
  `teksti14` VARCHAR(250) NULL,
  `teksti15` VARCHAR(250) NULL,
  `teksti16` VARCHAR(250) NULL,
  `isoteksti1` TEXT NULL,
  `isoteksti2` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `luku3` INT NULL,
  `paiva1` DATETIME NULL,
  `paiva2` DATETIME NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `asiakkaat` (
  `etunimi` VARCHAR(45) NULL,
  `sukunimi` VARCHAR(45) NULL,
  `osoite` VARCHAR(100) NULL,
  `lahiosoite` VARCHAR(50) NULL,
  `postinumero` VARCHAR(5) NULL,
  `postipaikka` VARCHAR(20) NULL,
  `puhelinnumero` VARCHAR(45) NULL,
  `syntymavuosi` INT NULL,
  `asiakas_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `tyontekija_id` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `sahkoposti` VARCHAR(70) NULL,
  `teksti1` TEXT NULL,
  `teksti2` TEXT NULL,
  `teksti3` TEXT NULL,
  `teksti4` TEXT NULL,
  `teksti5` VARCHAR(250) NULL,
  `teksti6` VARCHAR(250) NULL,
  `teksti7` VARCHAR(250) NULL,
  `teksti8` VARCHAR(250) NULL,
  `teksti9` VARCHAR(250) NULL,
  `teksti10` VARCHAR(250) NULL,
  `teksti11` VARCHAR(250) NULL,
  `teksti12` VARCHAR(250) NULL,
  `isoteksti1` TEXT NULL,
  `isoteksti2` TEXT NULL,
  `isoteksti3` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `luku3` INT NULL,
  `luku4` INT NULL,
  `luku5` INT NULL,
  `paiva1` DATETIME NULL,
  `paiva2` DATETIME NULL,
  `paiva3` DATETIME NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `asiakasryhmat` (
  `asiakasryhma_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `nimi` VARCHAR(250) NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `aukiolot` (
  `aukiolo_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `toimipiste_id` INT NULL,
  `ma_alkaa` DATETIME NULL,
  `ma_loppuu` DATETIME NULL,
  `ti_alkaa` DATETIME NULL,
  `ti_loppuu` DATETIME NULL,
  `ke_alkaa` DATETIME NULL,
  `ke_loppuu` DATETIME NULL,
  `to_alkaa` DATETIME NULL,
  `to_loppuu` DATETIME NULL,
  `pe_alkaa` DATETIME NULL,
  `pe_loppuu` DATETIME NULL,
  `la_alkaa` DATETIME NULL,
  `la_loppuu` DATETIME NULL,
  `su_alkaa` DATETIME NULL,
  `su_loppuu` DATETIME NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `kaynnit` (
  `paivamaara` DATETIME NULL,
  `kokonaishinta` DOUBLE NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `kaynti_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `asiakas_id` INT NULL,
  `tyontekija_id` INT NULL,
  `palvelu_id` INT NULL,
  `toimipiste_id` INT NULL,
  `teksti1` TEXT NULL,
  `teksti2` TEXT NULL,
  `teksti3` VARCHAR(250) NULL,
  `teksti4` VARCHAR(250) NULL,
  `teksti5` VARCHAR(250) NULL,
  `teksti6` VARCHAR(250) NULL,
  `teksti7` VARCHAR(250) NULL,
  `teksti8` VARCHAR(250) NULL,
  `isoteksti1` TEXT NULL,
  `isoteksti2` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `luku3` INT NULL,
  `paiva1` DATETIME NULL,
  `paiva2` DATETIME NULL,
  `palvelun_hinta` DOUBLE NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `laakarit` (
  `laakari_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `sv_numero` VARCHAR(250) NULL,
  `nimi` VARCHAR(250) NULL,
  `puhelin` VARCHAR(250) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `teksti1` TEXT NULL,
  `teksti2` TEXT NULL,
  `teksti3` TEXT NULL,
  `teksti4` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `paiva1` DATETIME NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `lahetteet` (
  `lahete_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `asiakas_id` INT NULL,
  `laakari_id` INT NULL,
  `maksaja_id` INT NULL,
  `diagnoosit` VARCHAR(250) NULL,
  `toimenpiteet` VARCHAR(250) NULL,
  `paivamaara` DATETIME NULL,
  `tavoite` TEXT NULL,
  `vasta_aiheet` TEXT NULL,
  `maksusitoumus` INT NULL,
  `maksu_paiva` DATETIME NULL,
  `maksu_alku` DATETIME NULL,
  `maksu_loppu` DATETIME NULL,
  `vakuutus_nro` VARCHAR(250) NULL,
  `vahinko_nro` VARCHAR(250) NULL,
  `hinta_yhteensa` DOUBLE NULL,
  `omavastuu` DOUBLE NULL,
  `kaynti_maara` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `teksti1` TEXT NULL,
  `teksti2` TEXT NULL,
  `teksti3` TEXT NULL,
  `teksti4` TEXT NULL,
  `teksti5` TEXT NULL,
  `teksti6` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `luku3` INT NULL,
  `paiva1` DATETIME NULL,
  `paiva2` DATETIME NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `lahetteen_toimenpiteet` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `toimenpide_id` INT NULL,
  `lahete_id` INT NULL,
  `koodi` VARCHAR(30) NULL,
  `nimi` VARCHAR(200) NULL,
  `korvaus` DOUBLE NULL,
  `kappalemaara` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `laskut` (
  `lasku_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `asiakas_id` INT NULL,
  `tyontekija_id` INT NULL,
  `summa` DOUBLE NULL,
  `saaja` VARCHAR(100) NULL,
  `tilinumero` VARCHAR(64) NULL,
  `viitenumero` VARCHAR(64) NULL,
  `paivamaara` DATETIME NULL,
  `erapaiva` DATETIME NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `maksettu` INT NULL,
  `lahetetty` INT NULL,
  `maksettu_summa` DOUBLE NULL,
  `maksaja_id` INT NULL,
  `maksutapa_id` INT NULL,
  `pankin_nimi` VARCHAR(200) NULL,
  `bic` VARCHAR(200) NULL,
  `lisatiedot1` TEXT NULL,
  `lisatiedot2` TEXT NULL,
  `tulosta_lisatiedot` INT NULL,
  `tulosta_yht_henkilon_nimi` INT NULL,
  `perinnassa` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `laskutapahtumat` (
  `laskutapahtuma_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `lasku_id` INT NULL,
  `asiakas_id` INT NULL,
  `tapahtuma_id` INT NULL,
  `isanta_id` INT NULL,
  `tyyppi` INT NULL,
  `hinta` DOUBLE NULL,
  `alv` INT NULL,
  `selite` VARCHAR(200) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `ale_prosentti` INT NULL,
  `maara` INT NULL,
  `maara_desimaalit` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `lausunnot` (
  `lausunto_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `asiakas_id` INT NULL,
  `paivamaara` DATETIME NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `tyontekija_id` INT NULL,
  `teksti1` VARCHAR(250) NULL,
  `teksti2` VARCHAR(250) NULL,
  `teksti3` VARCHAR(250) NULL,
  `teksti4` VARCHAR(250) NULL,
  `teksti5` VARCHAR(250) NULL,
  `teksti6` VARCHAR(250) NULL,
  `teksti7` VARCHAR(250) NULL,
  `teksti8` VARCHAR(250) NULL,
  `teksti9` VARCHAR(250) NULL,
  `teksti10` VARCHAR(250) NULL,
  `teksti11` VARCHAR(250) NULL,
  `teksti12` VARCHAR(250) NULL,
  `teksti13` VARCHAR(250) NULL,
  `teksti14` VARCHAR(250) NULL,
  `teksti15` VARCHAR(250) NULL,
  `teksti16` VARCHAR(250) NULL,
  `isoteksti1` TEXT NULL,
  `isoteksti2` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `luku3` INT NULL,
  `paiva1` DATETIME NULL,
  `paiva2` DATETIME NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `lisapalvelut` (
  `lisapalvelu_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `tapahtuma_id` INT NULL,
  `palvelu_id` INT NULL,
  `tapahtuma_tyyppi` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `hinta` DOUBLE NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `maksuhuomautukset` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `lasku_id` INT NULL,
  `paiva` DATETIME NULL,
  `viesti` TEXT NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `lasku_suoritukset` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `lasku_id` INT NULL,
  `maksutapa_id` INT NULL,
  `maksaja_id` INT NULL,
  `kirjaus_paiva` DATETIME NULL,
  `maksu_paiva` DATETIME NULL,
  `summa` DOUBLE NULL,
  `arkistointitunnus` VARCHAR(20) NULL,
  `selite` TEXT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `muistion_rivit` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `jarjestys` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `muistion_sarakkeet` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `jarjestys` INT NULL,
  `nimi` VARCHAR(128) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `muistion_solut` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `sarake_id` INT NULL,
  `rivi_id` INT NULL,
  `arvo` TEXT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `palvelut` (
  `palvelu_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `nimi` VARCHAR(35) NULL,
  `hinta` DOUBLE NULL,
  `kesto` INT NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `alv` INT NULL,
  `toimipiste_id` INT NULL,
  `tyontekija_id` INT NULL,
  `jarjestys_id` INT NULL,
  `palvelutyyppi_id` INT NULL,
  `ei_nettivaraus` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `palvelun_toimenpiteet` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `lahetteen_toimenpide_id` INT NULL,
  `kaynti_id` INT NULL,
  `lisapalvelu_id` INT NULL,
  `koodi` VARCHAR(30) NULL,
  `nimi` VARCHAR(200) NULL,
  `korvaus` DOUBLE NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `palvelutyypit` (
  `palvelutyyppi_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `nimi` VARCHAR(35) NULL,
  `hinta` DOUBLE NULL,
  `kesto` INT NULL,
  `poistettu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `alv` INT NULL,
  `jarjestys_id` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `poissaolot` (
  `poissaolo_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `tyontekija_id` INT NULL,
  `alkaa` DATETIME NULL,
  `paattyy` DATETIME NULL,
  `lisatietoja` VARCHAR(200) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `suorakorvaukset` (
  `suorakorvaus_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `antaja_nimi_puh` VARCHAR(100) NULL,
  `osoite` VARCHAR(100) NULL,
  `iban_tilinro` VARCHAR(20) NULL,
  `tunniste` VARCHAR(20) NULL,
  `laatija_nimi_puh` VARCHAR(100) NULL,
  `bic_pankkitunniste` VARCHAR(20) NULL,
  `viitenro` VARCHAR(20) NULL,
  `paivamaara` DATETIME NULL,
  `lukittu` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `suorakorvaus_rivit` (
  `suorakorvausrivi_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `suorakorvaus_id` INT NULL,
  `asiakas_id` INT NULL,
  `tapahtuma_id` INT NULL,
  `tyyppi` INT NULL,
  `numero` INT NULL,
  `kateismaksu_paiva` DATETIME NULL,
  `tilisiirron_erapaiva` DATETIME NULL,
  `kustannukset` DOUBLE NULL,
  `korvaus` DOUBLE NULL,
  `omavastuu` DOUBLE NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `toimenpiteet` (
  `id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `koodi` VARCHAR(30) NULL,
  `nimi` VARCHAR(200) NULL,
  `korvaus` DOUBLE NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `toimipisteet` (
  `toimipiste_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `nimi` VARCHAR(35) NULL,
  `poistettu` INT NULL,
  `puhelin` VARCHAR(15) NULL,
  `osoite` VARCHAR(50) NULL,
  `sahkoposti` VARCHAR(50) NULL,
  `lisatiedot` VARCHAR(255) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `varasto_tuotteet` (
  `tuote_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `nimi` VARCHAR(100) NULL,
  `a_hinta` DOUBLE NULL,
  `lisatiedot` VARCHAR(200) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `alv` INT NULL,
  `aineellinen` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `tyontekijat` (
  `tyontekija_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `toimipiste_id` INT NULL,
  `etunimi` VARCHAR(45) NULL,
  `sukunimi` VARCHAR(45) NULL,
  `tyovuororyhma_id` INT NULL,
  `tyosuhde_alku` DATETIME NULL,
  `tyosuhde_loppu` DATETIME NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `naytetaan_netissa` INT NULL,
  `kayttajatunnus` VARCHAR(100) NULL,
  `salasana` VARCHAR(100) NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `tyoryhmat` (
  `ryhma_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `ryhma_numero` INT NULL,
  `ryhma_vari` INT NULL,
  `ryhma_lisatiedot` VARCHAR(250) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `ryhma_nimi` VARCHAR(250) NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `tyovuorolistat` (
  `tyovuoro_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `ryhma_id` INT NULL,
  `voimassaolo_alkaa` DATETIME NULL,
  `voimassaolo_paattyy` DATETIME NULL,
  `vaihtoehto_id` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `nimi` VARCHAR(250) NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `tyovuorovaihtoehdot` (
  `vaihtoehto_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `alkaa` DATETIME NULL,
  `paattyy` DATETIME NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `nimi` VARCHAR(250) NULL,
  `vain_nettivaraus` INT NULL,
  `ma_alkaa` DATETIME NULL,
  `ma_loppuu` DATETIME NULL,
  `ti_alkaa` DATETIME NULL,
  `ti_loppuu` DATETIME NULL,
  `ke_alkaa` DATETIME NULL,
  `ke_loppuu` DATETIME NULL,
  `to_alkaa` DATETIME NULL,
  `to_loppuu` DATETIME NULL,
  `pe_alkaa` DATETIME NULL,
  `pe_loppuu` DATETIME NULL,
  `la_alkaa` DATETIME NULL,
  `la_loppuu` DATETIME NULL,
  `su_alkaa` DATETIME NULL,
  `su_loppuu` DATETIME NULL,
  `lukittu` INT NULL,
  `oletus_ryhma_id` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `varasto_varastot` (
  `varasto_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `toimipiste_id` INT NULL,
  `tuote_id` INT NULL,
  `varastossa` INT NULL,
  `muistutuksen_raja` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `varasto_varastotapahtumat` (
  `varastotapa_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `toimipiste_id` INT NULL,
  `tuote_id` INT NULL,
  `paivamaara` DATETIME NULL,
  `muutos` INT NULL,
  `hinta` DOUBLE NULL,
  `selite` VARCHAR(200) NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `kaynti_id` INT NULL,
  `asiakas_id` INT NULL,
  `tyontekija_id` INT NULL
) DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `varaukset` (
  `aika_alkaa` DATETIME NULL,
  `aika_paattyy` DATETIME NULL,
  `varaus_id` INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `tyontekija_id` INT NULL,
  `asiakas_id` INT NULL,
  `toimipiste_id` INT NULL,
  `aikatunniste` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `poistettu` INT NULL,
  `eisaapunut` INT NULL,
  `tauko` INT NULL,
  `palvelu_id` INT NULL,
  `muistutus` INT NULL,
  `IP` VARCHAR(15) NULL,
  `teksti1` VARCHAR(250) NULL,
  `teksti2` VARCHAR(250) NULL,
  `teksti3` VARCHAR(250) NULL,
  `teksti4` VARCHAR(250) NULL,
  `teksti5` VARCHAR(250) NULL,
  `teksti6` VARCHAR(250) NULL,
  `teksti7` VARCHAR(250) NULL,
  `teksti8` VARCHAR(250) NULL,
  `isoteksti1` TEXT NULL,
  `isoteksti2` TEXT NULL,
  `luku1` INT NULL,
  `luku2` INT NULL,
  `luku3` INT NULL,
  `paiva1` DATETIME NULL,
  `paiva2` DATETIME NULL,
  `toistuva_id` INT NULL,
  `toistuva_jakso` INT NULL,
  `toistuva_vali` INT NULL
) DEFAULT CHARSET=utf8mb4;

