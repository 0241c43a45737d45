/*
 * Holds state for a Web Forms product page. It provides a lazily loaded product list, a currently
 * selected product, and a flag recording a successful save. Selecting loads a product into
 * SelectedProduct. PersistChanges saves an edit view, sets the flag and then resets the selection
 * to an empty view.
 */
using System;
using System.Collections.Generic;
using System.Web;
using VMWorkshop.Domain;
using AutoMapper;

namespace VMWorkshop.Web.Models.ViewModels
{
    public class WebFormsViewModel
    {
        private IList<ProductListView> _products = null;
        public IList<ProductListView> Products {
            get {
                // Loaded from the repository once, then cached for this instance.
                if (_products == null) {
                    IList<Product> allProducts = _repository.GetAll();
                    _products = Mapper.Map<IList<Product>, 
                                           IList<ProductListView>>(allProducts);
                }
                return _products;
            }
        }

        private ProductEditView _selectedProduct = null;
        public ProductEditView SelectedProduct {
            get { return _selectedProduct; }
        }

        public bool HasSelectedProduct {
            // Relies on _selectedProduct never being null. The constructor and
            // ClearSelectedProduct keep it set to at least an empty view.
            get { return !String.IsNullOrEmpty(_selectedProduct.ProductId); }
        }

        private IProductRepository _repository = null;

        private bool _isPersistenceSuccessful = false;

        public bool IsPersistenceSuccessful {
            get { return _isPersistenceSuccessful; }
        }

        public WebFormsViewModel(IProductRepository repository) {
            _repository = repository;
            // Starts with an empty selection rather than null.
            ClearSelectedProduct();
        }

        public void GetSelectedProduct(string productId) {
            int id;
            // For example, "42" selects product 42, while "abc" or an empty string throws
            // ArgumentException.
            if (Int32.TryParse(productId, out id)) {
                GetSelectedProduct(id);
            }
            else {
                throw new ArgumentException("The value for productId must be an integer.");
            }
        }

        public void GetSelectedProduct(int productId) {
            Product matchingProduct = _repository.GetProductById(productId);
            // Replaces any previous selection with the loaded product, converted for editing.
            _selectedProduct = ProductEditView.ToProductEditView(matchingProduct);
        }

        internal void PersistChanges(ProductEditView view) {
            Product updatedProduct = ProductEditView.ToProduct(view);

            Product persistentProduct = 
                _repository.GetProductById(updatedProduct.ProductId);
            // Copies the edited fields onto the stored product, so that the repository saves its
            // own instance.
            persistentProduct = Mapper.Map<Product,Product>(updatedProduct, 
                                                             persistentProduct);

            _repository.Persist(persistentProduct);

            // Becomes true only after Persist returns. If Persist throws, the flag stays false and
            // the selection is not cleared.
            _isPersistenceSuccessful = true;

            // Resets the form to an empty selection once the save completes.
            ClearSelectedProduct();
        }

        private void ClearSelectedProduct() {
            _selectedProduct = new ProductEditView();
        }
    }
}
