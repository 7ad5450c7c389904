/*
 * Edits one item offered for rent inside a form hosted through IContainable. A caller sets
 * AppContext, CurrentItem2018 and the duplicate flag, then calls PerformLoad to fetch attributes,
 * accessory links, the ad, images and address into the item. It then calls ShowItem2018 to copy
 * the item's fields into the text boxes. Button handlers open modal dialogs that write images, ad,
 * tariff and address straight onto the shared item, and write accessory choices into an id list.
 * PerformOK validates the fields through CheckValues, and UpdateItem2018 copies the boxes back
 * onto the same item.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Imaging;

using galrarix.soltetia.CoreStd;
using galrarix.soltetia.ServiceStd;

namespace galrarix.soltetia.UiLib
{
    /// <summary>
    /// Logique d'interaction pour CtrlItem2018.xaml
    /// </summary>
    public partial class CtrlItem2018 : UserControl, IContainable, System.ComponentModel.INotifyPropertyChanged
    {
        #region attributs
        //service
        private IServiceImageStored m_svcImageStored;
        private IServiceLienItemAccessoire m_svcLienItemAccessoire;
        private IServiceLocalisation m_svcLocalisation;

        //variables
        string ImageUriPath = "https://images.example/animation_test.gif";
        string ImageUriPath256 = "http://images.example/imageshost/f1_256_21052019.png";

        /// <summary>
        /// Image path used whenever no image was chosen: PerformLoad starts from it and
        /// CheckImageItem falls back to it.
        /// </summary>
        string m_ImageDefaut256 = "http://images.example/imageshost/f1_256_21052019.png";
        /// <summary>
        /// Path stored into PathImageItem by UpdateItem2018. It is empty until PerformLoad, then
        /// replaced by the item's own path in ShowItem2018 or by a chosen thumbnail in
        /// BtnImageItem_Click.
        /// </summary>
        string m_CurrentItemImagePath = "";

        /// <summary>
        /// Links loaded for an existing item; left as they were when the item has no positive id.
        /// </summary>
        private LienItemAccessoireList m_LstLienItemAccessoireCompatible;
        private LienItemAccessoireList m_LstLienItemAccessoireCompatibleBeforUpdate;
        /// <summary>
        /// Ids of compatible accessories, rebuilt by ChargeAccessoiresCompatibles on load and by
        /// BtnAccessoire_Click when its dialog returns true; UpdateItem2018 does not copy them onto
        /// the item.
        /// </summary>
        private List<int> m_LstIdAccessoiresCompatibles;

        ItemHelper m_ItemHelper = new ItemHelper();

        private ParametrageGeneral m_AppContext;
        /// <summary>
        /// Shared item that the loaders, the dialogs and UpdateItem2018 all read and write;
        /// PerformLoad and UpdateItem2018 create one when it is null.
        /// </summary>
        private Item2018 m_CurrentItem2018;
        /// <summary>
        /// When set, loaded images are re-inserted under fresh ids, image editing is refused while
        /// the duplicate has images, and the image dialog gets temporary ids instead of the source
        /// item's ids.
        /// </summary>
        private bool m_EstCreationDupliquer;
        private bool m_EstModeLectureSeul;
        private System.Windows.Media.Imaging.BitmapImage m_BitmapImageItem;

        /// <summary>
        /// Reserves new image ids when duplicated images are re-inserted.
        /// </summary>
        galrarix.soltetia.UiLibForm.ImageStoredHelper m_helperImg = new galrarix.soltetia.UiLibForm.ImageStoredHelper();

        #endregion

        #region constructors
        public CtrlItem2018()
        {
            InitializeComponent();
            // Makes this control its own binding source, so bindings in the markup resolve against
            // its properties and RaisePropertyChanged reaches them.
            this.DataContext = this;
            m_svcImageStored = ServiceFactory.CreateServiceImageStored();
            m_svcLienItemAccessoire = ServiceFactory.CreateServiceLienItemAccessoire();
            m_svcLocalisation = ServiceFactory.CreateServiceLocalisation();
        }
        #endregion

        #region properties

        public LienItemAccessoireList LstLienItemAccessoireCompatible
        {
            get { return m_LstLienItemAccessoireCompatible; }
            set { m_LstLienItemAccessoireCompatible = value; }
        }

        public LienItemAccessoireList LstLienItemAccessoireCompatibleBeforUpdate
        {
            get { return m_LstLienItemAccessoireCompatibleBeforUpdate; }
            set { m_LstLienItemAccessoireCompatibleBeforUpdate = value; }
        }

        public List<int> LstIdAccessoiresCompatibles
        {
            get { return m_LstIdAccessoiresCompatibles; }
            set { m_LstIdAccessoiresCompatibles = value; }
        }

        public ParametrageGeneral AppContext
        {
            get { return m_AppContext; }
            set { m_AppContext = value; }
        }

        public Item2018 CurrentItem2018
        {
            get { return m_CurrentItem2018; }
            set
            {
                m_CurrentItem2018 = value;

                // Only a positive id reaches the attribute control; null or an id of 0 leaves it
                // with whatever id it had before.
                if (m_CurrentItem2018 != null && m_CurrentItem2018.IdItem > 0)
                {
                    CtrlObjetAttributs1.CurrentIdItem = m_CurrentItem2018.IdItem;
                }
            }
        }

        public bool EstCreationDupliquer
        {
            get { return m_EstCreationDupliquer; }
            set { m_EstCreationDupliquer = value; }
        }

        public bool EstModeLectureSeul
        {
            get { return m_EstModeLectureSeul; }
            set { m_EstModeLectureSeul = value; }
        }

        public BitmapImage BitmapImageItem
        {
            get { return m_BitmapImageItem; }
            set
            {
                m_BitmapImageItem = value;
                // Raised so that bindings on this control reload the picture after it is replaced.
                RaisePropertyChanged("BitmapImageItem");
            }
        }

        #endregion

        #region IContainable

        ErrorHelper m_ErrorHelper = new ErrorHelper();
        public ErrorHelper ErrorHelper
        {
            get { return m_ErrorHelper; }
            set { m_ErrorHelper = value; }
        }

        /// <summary>
        /// Each read builds a new settings object, so changes made to a returned instance are not
        /// kept.
        /// </summary>
        ContainableProperties IContainable.Properties
        {
            get { return new ContainableProperties
            {
                Title = "Elément à louer",
                NoAcceptBouton = true
            }; }
        }

        ContainableEvents IContainable.CustomEvents
        {
            get { return new ContainableEvents(); }
        }

        /// <summary>
        /// The container's OK step succeeds only when CheckValues passes; a failure has already
        /// shown the message box listing the errors.
        /// </summary>
        bool IContainable.PerformOK()
        {
            if (CheckValues())
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        bool IContainable.PerformClosing()
        {
            return true;
        }

        public bool CheckValues()
        {
            bool bReturn = true;
            StringBuilder sb = new StringBuilder("Certains champs contiennent des erreurs :" + Environment.NewLine + Environment.NewLine);

            // The non-short-circuit & runs every check even after one fails, so the message lists
            // all errors at once and each bad field gets its error mark.
            bReturn = bReturn & CheckLibelle(sb) & CheckImageItem(sb) & CheckQtyStock(sb);

            if (!bReturn)
            {
                MessageBox.Show(sb.ToString());
            }
            return bReturn;
        }

        private bool CheckLibelle(StringBuilder _st)
        {
            if (txtLibelleItem.Text != "")
            {
                return true;
            }
            else
            {
                _st.AppendLine(" - Le libellé de l'élément est obligatoire. ");
                m_ErrorHelper.SetBorderAddErreur(txtLibelleItem);
                return false;
            }
        }
        
        /// <summary>
        /// Never fails. When no image was chosen it substitutes the default path, so passing
        /// validation also means UpdateItem2018 saves a non-empty image path.
        /// </summary>
        private bool CheckImageItem(StringBuilder _st)
        {
            if (m_CurrentItemImagePath == "")
            {
                m_CurrentItemImagePath = m_ImageDefaut256;
            }
                
            return true;
        }
        private bool CheckQtyStock(StringBuilder _st)
        {
            bool bresult1 = true;
            bool bresult2 = true;

            if (TxtQtyStock.Text != "")
            {
                // Writes the dot-to-comma swap back into the box, so "2.5" is checked, and later
                // parsed, as "2,5".
                TxtQtyStock.Text = TxtQtyStock.Text.Replace(".", ",");

                bresult2 = CheckRegexDecimal(TxtQtyStock.Text);

                if (!bresult2)
                {
                    m_ErrorHelper.SetCrontrolAddErreur(TxtQtyStock);
                    _st.AppendLine(" - Le format qty stock est incorrect. ");
                }
            }
            else
            {
                _st.AppendLine(" - La qty en stock est obligatoire. ");
                m_ErrorHelper.SetBorderAddErreur(TxtQtyStock);
                bresult1 = false;
            }


            // Either failure makes the result false: empty text fails bresult1 and badly formed
            // text fails bresult2.
            bresult1 = bresult1 & bresult2;

            return bresult1;
        }

        /// <summary>
        /// Accepts digits with an optional comma followed by at least one digit: "12" and "12,5"
        /// pass, while "12,", ",5", "-1" and "1 000" fail. Because CheckQtyStock swaps dots first,
        /// "12.5" also passes.
        /// </summary>
        private bool CheckRegexDecimal(string _str)
        {
            System.Text.RegularExpressions.Regex reg =
                 new System.Text.RegularExpressions.Regex(@"^[0-9]\d*(\,\d+)?$");

            return reg.IsMatch(_str);
        }
        #endregion

        #region INotifyPropertyChanged Members
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        #endregion

        #region methods

        private void RaisePropertyChanged(string propertyName)
        {
            // Skips raising when nothing has subscribed, since invoking a null delegate would
            // throw.
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Must run before ShowItem2018. Its last steps reset the image to the default and the
        /// quantity box to "1". ShowItem2018 then always overwrites the quantity, and overwrites
        /// the image when the item has a non-blank path.
        /// </summary>
        public void PerformLoad()
        {
            if (m_CurrentItem2018 == null)
            {
                m_CurrentItem2018 = new Item2018();
            }
            // The ad, image and address loaders each leave a non-null member on the item, so the
            // dialogs can use PetiteAnnonce, ListImageItem and AdresseItem afterwards.
            ChargeObjetAttribut();
            ChargeAccessoiresCompatibles();
            ChargePetiteAnnonceItem();
            ChargeListeImageItem();
            ChargeFichierJoint();
            ChargeAdresse();

            m_CurrentItemImagePath = m_ImageDefaut256;
            BitmapImageItem = new BitmapImage(new Uri(m_CurrentItemImagePath));
            TxtQtyStock.Text = "1";
        }

        /// <summary>
        /// The attribute control is loaded and displayed with EstEditionModelObjetAttributDeBase
        /// cleared; a new item with id 0 keeps whatever id the control already held.
        /// </summary>
        private void ChargeObjetAttribut()
        {
            if (m_CurrentItem2018 != null && m_CurrentItem2018.IdItem > 0)
            {
                CtrlObjetAttributs1.CurrentIdItem = m_CurrentItem2018.IdItem;
            }
            CtrlObjetAttributs1.EstEditionModelObjetAttributDeBase = false;
            CtrlObjetAttributs1.PerformLoad();
            CtrlObjetAttributs1.ShowObjetAttributs();
        }

        private void ChargeAccessoiresCompatibles()
        {   
            // The id list is reset on every load, so a new item, or an item whose lookup returns
            // nothing, starts with no compatible accessories.
            m_LstIdAccessoiresCompatibles = new List<int>();
            if (m_CurrentItem2018 != null && m_CurrentItem2018.IdItem > 0)
            {
                m_LstLienItemAccessoireCompatible = m_svcLienItemAccessoire.GetLienItemAccessoireListByIdItem(m_CurrentItem2018.IdItem);

                if (m_LstLienItemAccessoireCompatible != null && m_LstLienItemAccessoireCompatible.Count > 0)
                {
                    // Keeps the loaded links under a second property, set only when at least one
                    // link exists.
                    m_LstLienItemAccessoireCompatibleBeforUpdate = m_LstLienItemAccessoireCompatible;

                    foreach (LienItemAccessoire lien in m_LstLienItemAccessoireCompatible)
                    {
                        m_LstIdAccessoiresCompatibles.Add(lien.IdAccessoire);
                    }
                }
            }
            
        }

        private void ChargeListeImageItem()
        {
            if (m_AppContext != null && m_AppContext.CurrentUserRegister != null)
            {
                if (m_CurrentItem2018 != null)
                {
                    // Fetched only when a registered user is present; otherwise the item keeps its
                    // current image list.
                    m_CurrentItem2018.ListImageItem = m_ItemHelper.GetListeImageItem(m_CurrentItem2018.IdItem, m_AppContext.CurrentUserRegister.IdUserRegister);
                }
            }

            if (m_CurrentItem2018.ListImageItem == null)
            {
                m_CurrentItem2018.ListImageItem = new ImageStoredList();
            }
            else
            {
                // For a duplicate, each loaded image gets temporary item and ad ids and a newly
                // reserved image id, and is inserted as a new record, so the copy does not reuse
                // the source item's image ids.
                if (m_EstCreationDupliquer && m_CurrentItem2018.ListImageItem.Count > 0)
                {
                    //il faut recréer les images
                    foreach (ImageStored img in m_CurrentItem2018.ListImageItem)
                    {
                        img.IdItem = (int)EnumTempNumber.NumItemTemporaireForCreateImageStoredList; //juste pour être sur que DoIExist renvoi false
                        img.IdPetiteAnnonce = (int)EnumTempNumber.NumAnnonceTemporaireForCreateAnnonce; //juste pour être sur que DoIExist renvoi false
                        img.IdImage = m_helperImg.ReserveAndGetIdForImageAndMiniature();
                        m_svcImageStored.InsertImageStored(img);
                    }
                }
            }
        }

        private void ChargePetiteAnnonceItem()
        {
            if (m_AppContext != null && m_AppContext.CurrentUserRegister != null)
            {
                if (m_CurrentItem2018 != null)
                {
                    // Loaded only with a registered user; otherwise the existing ad, or a new
                    // empty one, is kept.
                    m_CurrentItem2018.PetiteAnnonce = m_ItemHelper.GetPetiteAnnonceItem(m_CurrentItem2018.IdItem, m_AppContext.CurrentUserRegister.IdUserRegister);
                }
            }

            if (m_CurrentItem2018.PetiteAnnonce == null)
            {
                m_CurrentItem2018.PetiteAnnonce = new PetiteAnnonce();
            }
        }

        private void ChargeFichierJoint()
        {

        }

        private void ChargeAdresse()
        {
            // Only an item with a positive id has an address to fetch; a new item gets an empty
            // Adresse.
            if (m_CurrentItem2018.IdItem > 0)
            {
                m_CurrentItem2018.AdresseItem = m_svcLocalisation.GetAdresseByIdItem(m_CurrentItem2018.IdItem);
            }

            if (m_CurrentItem2018.AdresseItem == null)
            {
                m_CurrentItem2018.AdresseItem = new Adresse();
            }
        }

        private void AppliqueRestrictionPro(bool _bAutorise)
        {
        }

        public void ShowItem2018()
        {
            if (m_CurrentItem2018 == null)
            {
                // Throws when no item is assigned, so PerformLoad or an assignment of
                // CurrentItem2018 must come first.
                throw new NullReferenceException("Aucun bien assigné au control");
            }

            txtLibelleItem.Text = m_CurrentItem2018.Libelle;
            txtReference.Text = m_CurrentItem2018.Reference;
            txtImmat.Text = m_CurrentItem2018.Immatriculation;
            txtCodeBarre.Text = m_CurrentItem2018.CodeBarre;
            TxtRemarque.Text = m_CurrentItem2018.Remarque;
            // The stock is shown with its fractional part, so a stock of 2.6 shows as 2.6.
            // Saving the form without editing then stores 2.6.
            TxtQtyStock.Text = string.Format("{0}", m_CurrentItem2018.StockQty);

            // A blank or whitespace path keeps the image set by PerformLoad. A non-blank one must
            // be an absolute URI, because the Uri constructor throws on a relative string.
            if (m_CurrentItem2018.PathImageItem.Trim() != string.Empty)
            {
                BitmapImageItem = new BitmapImage(new Uri(m_CurrentItem2018.PathImageItem));
                m_CurrentItemImagePath = m_CurrentItem2018.PathImageItem;
            }
        }

        /// <summary>
        /// Copies the form back onto the item. The ad, tariff and address are already written by
        /// their dialogs; here the method only ensures the tariff and ad are not null.
        /// </summary>
        public void UpdateItem2018()
        {
            if (m_CurrentItem2018 == null)
            {
                m_CurrentItem2018 = new Item2018();
            }

            if (m_CurrentItem2018.TarifBaseItem == null)
            {
                m_CurrentItem2018.TarifBaseItem = new TarifsBaseItem();
            }

            if (m_CurrentItem2018.PetiteAnnonce == null)
            {
                m_CurrentItem2018.PetiteAnnonce = new PetiteAnnonce();
            }

            // IsChecked.Value throws if the check box is in its indeterminate (null) state.
            m_CurrentItem2018.EtatLocation = ChkEstEnLocation.IsChecked.Value;
            m_CurrentItem2018.IdItemGroup = (short)ItemGroupTypeEnum.Item2018;
            m_CurrentItem2018.IdActiviteType = (short)ActiviteTypeEnum.Location;
            m_CurrentItem2018.Libelle = txtLibelleItem.Text;
            m_CurrentItem2018.Reference = txtReference.Text;
            m_CurrentItem2018.Immatriculation = txtImmat.Text;
            m_CurrentItem2018.CodeBarre = txtCodeBarre.Text;
            // Parses the quantity box, so CheckValues should pass first. Text accepted by
            // CheckRegexDecimal parses as long as it fits in a decimal, while other text throws
            // FormatException here.
            m_CurrentItem2018.StockQty = GetQtyStock();
            
            m_CurrentItem2018.LstObjetAttributs = CtrlObjetAttributs1.GetListObjetAttributs();

            //image
            m_CurrentItem2018.PathImageItem = m_CurrentItemImagePath;

            //remarque
            m_CurrentItem2018.Remarque = TxtRemarque.Text;
        }

        #endregion

        #region evenements

        /// <summary>
        /// Typing clears the error mark that CheckLibelle set.
        /// </summary>
        private void TxtLibelleItem_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(txtLibelleItem);
        }

        private void TxtQtyStock_TextChanged(object sender, TextChangedEventArgs e)
        {
            m_ErrorHelper.SetBorderRemoveErreur(TxtQtyStock);
        }

        private void BtnImageItem_Click(object sender, RoutedEventArgs e)
        {
            // Image editing is refused for a duplicate that already has images; those images were
            // re-inserted under temporary ids when the form loaded.
            if (m_EstCreationDupliquer && m_CurrentItem2018.ListImageItem != null && m_CurrentItem2018.ListImageItem.Count > 0)
            {
                MessageBox.Show("L'élément dupliqué doit être enregistré avant de pouvoir modifier ses images");
                return;
            }

            m_ErrorHelper.SetBorderRemoveErreur(BtnImageItem);

            galrarix.soltetia.UiLibForm.CtrlImageStroreds ctrlImageStroreds = new galrarix.soltetia.UiLibForm.CtrlImageStroreds();
            ImageStoredFiltre _Filtre = new ImageStoredFiltre();
            
            ctrlImageStroreds.CurrentImageStoredLists = m_CurrentItem2018.ListImageItem;

            // Only a registered user with a positive id may edit images; anyone else gets a
            // message, and the dialog is not opened.
            if (m_AppContext.CurrentUserRegister != null && m_AppContext.CurrentUserRegister.IdUserRegister > 0)
            {
                ctrlImageStroreds.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister;
                _Filtre.IdUserRegister = new Nullable<int>(m_AppContext.CurrentUserRegister.IdUserRegister);
            }
            else
            {
                MessageBox.Show("Vous devez être inscrit pour pouvoir ajouter des images");
                return;
            }


            // A new item or a duplicate uses the temporary item id, so the picker never works on
            // the source item's id.
            if (m_CurrentItem2018 != null && m_CurrentItem2018.IdItem > 0 && !m_EstCreationDupliquer)
            {
                ctrlImageStroreds.IdItem = m_CurrentItem2018.IdItem;
                _Filtre.IdItem = new Nullable<int>(m_CurrentItem2018.IdItem);
            }
            else
            {
                ctrlImageStroreds.IdItem = (int)EnumTempNumber.NumItemTemporaireForCreateImageStoredList; //Juste pour avoir -2===1 dans le DoIExist du do in savechange
                _Filtre.IdItem = new Nullable<int>((int)EnumTempNumber.NumItemTemporaireForCreateImageStoredList);// Juste pour avoir -2===1 dans le DoIExist
            }

            if (m_CurrentItem2018 != null && m_CurrentItem2018.PetiteAnnonce != null && m_CurrentItem2018.PetiteAnnonce.IdAnnonce > 0 && !m_EstCreationDupliquer)
            {
                ctrlImageStroreds.IdAnnonce = m_CurrentItem2018.PetiteAnnonce.IdAnnonce;
            }
            else
            {
                ctrlImageStroreds.IdAnnonce = (int)EnumTempNumber.NumAnnonceTemporaireForCreateAnnonce; // Juste pour avoir -2===1 dans le DoIExist du do in savechange
            }

            ctrlImageStroreds.CurrentFiltre = _Filtre;

            ctrlImageStroreds.ShowImageStoreds();

            galrarix.soltetia.UiLibForm.FrmContainer f = new galrarix.soltetia.UiLibForm.FrmContainer(ctrlImageStroreds);
            // The image list is read back only when the container returns Cancel; any other result
            // leaves the item's list unchanged.
            if (f.ShowDialog() == System.Windows.Forms.DialogResult.Cancel)
            {
                m_CurrentItem2018.ListImageItem = ctrlImageStroreds.CurrentImageStoredLists;

                if (m_CurrentItem2018.ListImageItem != null && m_CurrentItem2018.ListImageItem.Count > 0)
                {
                    // Keeps exactly one thumbnail: the first flagged image stays flagged and every
                    // later flag is cleared, and if none was flagged the first image is chosen.
                    // Flags false, true, true become false, true, false; flags false, false become
                    // true, false.
                    bool estUneMiniatureExiste = false;
                    //au moins une image doit être la miniature
                    foreach (ImageStored img in m_CurrentItem2018.ListImageItem)
                    {
                        if (estUneMiniatureExiste)
                        {
                            img.EstPourMiniature = false;
                        }

                        if (img.EstPourMiniature)
                        {
                            estUneMiniatureExiste = true;
                        }
                    }
                    if (!estUneMiniatureExiste)
                    {
                        m_CurrentItem2018.ListImageItem[0].EstPourMiniature = true;
                    }

                    //image affichée : la premiere marquée en miniature
                    ImageStored imgStored = m_CurrentItem2018.ListImageItem.Find(x => x.EstPourMiniature == true);
                    // Find returns that single flagged image; an empty ThumbnailUrl leaves the
                    // previous picture and path in place.
                    if (imgStored != null && imgStored.ThumbnailUrl != "")
                    {
                        m_CurrentItemImagePath = imgStored.ThumbnailUrl;
                        BitmapImageItem = new BitmapImage(new Uri(imgStored.ThumbnailUrl));
                    }
                }                
            }
        }

        private void BtnAnnonce_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The ad dialog receives the shared item itself, so its load and
                // UpdatePetiteAnnonce work on the same object this form saves.
                galrarix.soltetia.UiLibForm.CtrlPetiteAnnonceItem ctrlPA = new galrarix.soltetia.UiLibForm.CtrlPetiteAnnonceItem();
                ctrlPA.AppContext = m_AppContext;
                ctrlPA.EstCreationDupliquer = m_EstCreationDupliquer;
                ctrlPA.CurrentItem2018 = m_CurrentItem2018;
                ctrlPA.performLoad();
                ctrlPA.ShowPetiteAnnonce();

                galrarix.soltetia.UiLibForm.FrmContainer f = new galrarix.soltetia.UiLibForm.FrmContainer(ctrlPA);
                if (f.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    ctrlPA.UpdatePetiteAnnonce();

                    // Ensures the item still has an ad after the dialog's update.
                    if (m_CurrentItem2018.PetiteAnnonce == null)
                    {
                        m_CurrentItem2018.PetiteAnnonce = new PetiteAnnonce();
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        private void btnTarifLoc_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                CtrlItemTarifWpf ctrlITF = new CtrlItemTarifWpf();
                ctrlITF.CurrentTarifBase = CurrentItem2018.TarifBaseItem;
                ctrlITF.AppContext = m_AppContext;
                ctrlITF.Performload();
                ctrlITF.ShowTarifBase();
                ctrlITF.MinWidth = 1200;
                ctrlITF.MinHeight = 350;

                WpfContainer wpfContainer1 = new WpfContainer(ctrlITF);
                wpfContainer1.ShowDialog();

                // DialogResult is nullable: only an explicit true applies the tariff, while false
                // or a window closed without a result discards the edits.
                if(wpfContainer1.DialogResult.HasValue)
                {
                    if(wpfContainer1.DialogResult.Value == true)
                    {
                        ctrlITF.UpdateTarif();
                        m_CurrentItem2018.TarifBaseItem = ctrlITF.CurrentTarifBase;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Erreur :" + ex.Message);
            }

        }

        private void BtnAccessoire_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                CtrlItemTvWpf ctrl = new CtrlItemTvWpf();
                ctrl.ModeAffichageItemTreeView = ModeAffichageItemTreeView.AccessoireOnly;
                ctrl.AppContext = m_AppContext;
                ctrl.CurrentItem = m_CurrentItem2018;
                ctrl.AfficheNodeTousLesElements = false;
                ctrl.PerformLoad();
                ctrl.ShowTV();
                // Pre-checks the accessories currently listed, so the tree opens on the loaded or
                // last chosen selection.
                ctrl.SetAccessoireACheckedByListId(m_LstIdAccessoiresCompatibles);

                ctrl.Width = 500;
                ctrl.MinWidth = 500;

                ctrl.Height = 500;
                ctrl.MinHeight = 500;

                WpfContainer wpfContainer1 = new WpfContainer(ctrl);
                wpfContainer1.ShowDialog();

                if (wpfContainer1.DialogResult.HasValue)
                {
                    if (wpfContainer1.DialogResult.Value == true)
                    {
                        List<CustomNodeItemTreeViewValue> ListSelectedNode = ctrl.GetSelectedNode();

                        // After a true result the list is emptied, or created if null, and rebuilt
                        // from the selected nodes; a cancelled dialog leaves it untouched.
                        if(m_LstIdAccessoiresCompatibles != null)
                        {
                            m_LstIdAccessoiresCompatibles.Clear();
                        }

                        if (m_LstIdAccessoiresCompatibles == null)
                        {
                            m_LstIdAccessoiresCompatibles = new List<int>();
                        }

                        if (ListSelectedNode != null && ListSelectedNode.Count > 0)
                        {
                            
                            foreach (CustomNodeItemTreeViewValue item in ListSelectedNode)
                            {
                                // Nodes without an accessory or with id 0 are skipped: selections
                                // for ids 3, 0 and 7 give the list [3, 7].
                                if (item.CurrentAccessoire != null && item.CurrentAccessoire.idAcccessoire > 0)
                                {
                                    m_LstIdAccessoiresCompatibles.Add(item.CurrentAccessoire.idAcccessoire);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Erreur :" + ex.Message);
            }
        }

        private void BtnDocuments_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                CtrlFichierJoints ctrl = new CtrlFichierJoints();
                ctrl.AppContext = m_AppContext;
                // The user id is set only when a user is registered; the item id is passed as it
                // stands, 0 for a new item.
                if (m_AppContext != null && m_AppContext.CurrentUserRegister != null)
                {
                    ctrl.IdUserRegister = m_AppContext.CurrentUserRegister.IdUserRegister;
                }
                {
                    ctrl.IdItem = m_CurrentItem2018.IdItem;
                    ctrl.IdEvt = 0;
                    ctrl.IdClient = 0;
                    ctrl.TypeUtilisation = (short)FichierJointTypeUtilisationEnum.PieceJointeItem; //pour l'item du produit

                    // Four storage modes are shown but only three are offered for saving, so
                    // LocalPath is display-only.
                    ctrl.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.Bdd_Base64);
                    ctrl.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.LocalPath);
                    ctrl.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.FTP);
                    ctrl.ListModeStockageAAfficher.Add((short)FichierJointModeStockageEnum.Bdd_Blob);

                    ctrl.ListModeStockageAUtiliserForSave.Add((short)FichierJointModeStockageEnum.Bdd_Base64);
                    ctrl.ListModeStockageAUtiliserForSave.Add((short)FichierJointModeStockageEnum.FTP);
                    ctrl.ListModeStockageAUtiliserForSave.Add((short)FichierJointModeStockageEnum.Bdd_Blob);

                    ctrl.OnlyForIdClientSuperieurAZero = false;
                    ctrl.OnlyForIdItemSuperieurAZero = true;
                    ctrl.OnlyForIdEvtSuperieurAZero = false;
                    ctrl.OnlyForIdUserRegisterSuperieurAZero = true;
                    ctrl.OnlyForIdUserRegisterSuperieurAUn = true;
                    ctrl.PerformLoad();
                    ctrl.ShowFichierJoint();

                    ctrl.Width = 800;
                    ctrl.MinWidth = 800;

                    ctrl.Height = 500;
                    ctrl.MinHeight = 500;

                    WpfContainer wpfContainer1 = new WpfContainer(ctrl);
                    // The dialog result is not read here, and nothing on the form's item is
                    // changed by this dialog.
                    wpfContainer1.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Erreur :" + ex.Message);
            }
        }

        private void btnAdresse_Click(object sender, RoutedEventArgs e)
        {
            CtrlAdresseWpf ctrlAdresse = new CtrlAdresseWpf();
            // The address dialog edits the item's AdresseItem, which ChargeAdresse made non-null.
            ctrlAdresse.CurrentAdresse = m_CurrentItem2018.AdresseItem;
            ctrlAdresse.AppContext = m_AppContext;
            ctrlAdresse.PerformLoad();
            ctrlAdresse.ShowAdresse();

            ctrlAdresse.Width = 900;
            ctrlAdresse.MinWidth = 900;
            ctrlAdresse.Height = 650;
            ctrlAdresse.MinHeight = 650;

            WpfContainer wpfContainer1 = new WpfContainer(ctrlAdresse);
            wpfContainer1.ShowDialog();

            if (wpfContainer1.DialogResult.HasValue)
            {
                // Only an explicit true result calls UpdateAdresse and stores the edited address
                // back on the item; unlike the other dialogs, errors here are not caught.
                if (wpfContainer1.DialogResult.Value == true)
                {
                    ctrlAdresse.UpdateAdresse();
                    m_CurrentItem2018.AdresseItem = ctrlAdresse.CurrentAdresse;
                }
            }
        }

        private void BtnRechercheEvt_Click(object sender, RoutedEventArgs e)
        {
            MessageBox.Show("Fonctionnalité en cours de développement");
        }
        #endregion

        /// <summary>
        /// Called by UpdateItem2018; it rewrites dots to commas in the box, as CheckQtyStock does.
        /// </summary>
        public decimal GetQtyStock()
        {
            if (TxtQtyStock.Text != "")
            {
                TxtQtyStock.Text = TxtQtyStock.Text.Replace(".", ",");
                // decimal.Parse reads the comma as the decimal separator whatever the culture, so
                // "2,5" gives 2.5. Text that does not parse throws FormatException here, and an
                // empty box yields 1.
                System.Globalization.NumberFormatInfo nfi = (System.Globalization.NumberFormatInfo)System.Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone();
                nfi.NumberDecimalSeparator = ",";
                // Thousands separators are disallowed and the comma is the decimal mark, so
                // "1.234" becomes "1,234" and parses as 1.234, not 1234. NumberStyles.Number still
                // allows a sign and surrounding white space, so " -2,5 " parses here even though
                // CheckRegexDecimal rejects it.
                return decimal.Parse(TxtQtyStock.Text, System.Globalization.NumberStyles.Number & ~System.Globalization.NumberStyles.AllowThousands, nfi);
            }
            else
            {
                return 1M;
            }
        }

        private void CtrlObjetAttributs1_PreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            // Handled in the preview phase, so the outer scroll viewer moves while the pointer is
            // over the attribute control. Subtracting Delta makes a wheel step up (Delta +120)
            // lower the offset by 120, toward the top. The event is not marked handled, so it
            // still continues to the inner control.
            ScrollViewerPanelObjetAttribut.ScrollToVerticalOffset(ScrollViewerPanelObjetAttribut.VerticalOffset - e.Delta);
        }
    }
}
