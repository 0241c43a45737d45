/*
 * Holds product data for AJAX-style pages. It caches the mapped product list, loads single
 * products as edit views, and saves edits. Saving sets IsPersistActionComplete, so the page can
 * tell that a save happened during the request.
 */
using System.Collections.Generic;
using System.Web;
using VMWorkshop.Domain;
using AutoMapper;

namespace VMWorkshop.Web.Models.ViewModels
{
    public class AjaxViewModel
    {
        /// <summary>
        /// Set to true only by PersistChanges, and never reset by this class.
        /// </summary>
        private bool _isPersistActionComplete = false;
        public bool IsPersistActionComplete {
            get { return _isPersistActionComplete; }
        }

        private IList<ProductListView> _products = null;
        
        private IProductRepository _repository = null;

        public IList<ProductListView> Products {
            get {
                // The repository is queried on first access only. Later reads return the same
                // cached list, even after PersistChanges.
                if (_products == null) {
                    IList<Product> products = _repository.GetAll();
                    _products = Mapper.Map<IList<Product>, 
                                           IList<ProductListView>>(products);
                }
                return _products;
            }
        }

        public AjaxViewModel(IProductRepository repository) {
            _repository = repository;
        }

        internal ProductEditView GetProductById(int productId) {
            Product retrievedProduct = _repository.GetProductById(productId);
            // Converts the domain product into the editable form used by the page.
            return ProductEditView.ToProductEditView(retrievedProduct);
        }

        internal void PersistChanges(ProductEditView editView) {
            Product updatedProduct = ProductEditView.ToProduct(editView);

            Product persistentProduct = 
                _repository.GetProductById(updatedProduct.ProductId);
            // Merges the edited values into the repository's loaded instance before saving it.
            persistentProduct = Mapper.Map<Product, Product>(updatedProduct, 
                                                             persistentProduct);

            _repository.Persist(persistentProduct);

            _isPersistActionComplete = true;
        }
    }
}
