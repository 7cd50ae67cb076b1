/*
 * Static comparers that order visits, reservations, stock events and shipments newest first, and
 * employees by last name. Each fits Comparison<T>, returning negative, zero or positive.
 */
using System;
using System.Windows.Forms;
using System.Security.Principal;
using System.Resources;

using log4net;
using log4net.Config;
using NHibernate;
using NHibernate.Mapping;
using NHibernate.Cfg;
using NHibernate.Tool.hbm2ddl;
using NHibernate.Type;
using NHibernate.Criterion;
using Microsoft.VisualBasic.FileIO;
using Microsoft.VisualBasic;

using MySql.Data.MySqlClient;

using CryptoXML;


using asiakashallinta;
	public partial class InvoiceForm : BrivavikForm
	{

		#region Kayntien jarjestamisen vertailijat

		private static int CompareVisitsByDateDesc(Kaynti k1, Kaynti k2)
		{
			// Swapping the operands (k2 against k1) reverses the order, so a later date sorts
			// first; the next three methods use the same swap.
			return k2.Paivamaara.CompareTo(k1.Paivamaara);
		}

		private static int CompareReservationsByStartDesc(Varaus v1, Varaus v2)
		{
			return v2.Aika_alkaa.CompareTo(v1.Aika_alkaa);
		}

		private static int CompareStockEventsByDateDesc(Varastotapahtuma vt1, Varastotapahtuma vt2)
		{
			return vt2.Paivamaara.CompareTo(vt1.Paivamaara);
		}

		private static int CompareShipmentsByDateDesc(Lahete l1, Lahete l2)
		{
			return l2.Paivamaara.CompareTo(l1.Paivamaara);
		}

		private static int CompareEmployeesByLastName(Tyontekija t1, Tyontekija t2)
		{
			// Operands are in normal order, so this sorts ascending; a null Sukunimi on t1 throws.
			return t1.Sukunimi.CompareTo(t2.Sukunimi);
		}
		#endregion
	}

